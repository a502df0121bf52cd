' Drives the consumable-material purchase-order form. The user fixes a warehouse and emission
' date, then enters or looks up an order number, which either loads an existing order or starts a
' new one; the new order's items come from open requisitions or are typed with a requesting organ,
' material and quantity. Every item lives in the 1-based locMaterial array, which the grid reads
' through trgMaterial_Fetch, so each change to the array is followed by setting trgMaterial.Rows
' to its upper bound and refreshing. Field Leave handlers chain validation and enable or lock
' controls step by step, and sbbButtonBar_Limpa resets that state. Deletion, printing and an organ
' panel for orders without an organ run from the button bar, and two functions mirror the order
' into, or remove it from, a price survey in the LC database.
Option Strict Off
Option Explicit On

Imports SUControls
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

Public Class clrPedido

    Inherits SUControlador
    ''' <summary>
    ''' Recordset shared by the delete checks, both survey functions and ValidaNrRequisicao; each
    ''' opens it through supCreateRecordset and closes it before leaving, and Form_Unload closes it
    ''' if it is still assigned.
    ''' </summary>
    Dim snpxRef As DAORecordset
    ''' <summary>
    ''' First-paint flag: Form_Load stores True (-1 in a Short) and Form_Paint clears it after its
    ''' single supLimpaForm call.
    ''' </summary>
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Loop counter shared by many methods instead of a local variable; txtqtdePedida_Leave relies
    ''' on its value after the search loop to address the new slot.
    ''' </summary>
    Dim locIndice As Short
    ''' <summary>
    ''' Survey number in the LC database, set by funIntLicitacaoPesquisa: reused from
    ''' ProcessoPesquisa for an existing order, or taken as the next value of
    ''' ParametrosNumeracao.nrSequenciaPesquisa.
    ''' </summary>
    Dim locNrPesquisa As Integer
    ''' <summary>
    ''' Grid items, stored from index 1: loops start at 1 and trgMaterial.Rows is set to the upper
    ''' bound, so an array redimensioned to (0, 0) means an empty order. nrDocumento holds the
    ''' source requisition and stays blank for items typed by hand.
    ''' </summary>
    Dim locMaterial() As Global.CM.Comum.typMaterialRequisicao
    ''' <summary>
    ''' One entry per distinct material with its summed quantity, built by funIntLicitacaoPesquisa
    ''' to write ItemPesquisa and CronogramaPesquisa; sbbButtonBar_Limpa empties it.
    ''' </summary>
    Dim locMaterialPesquisa() As Global.CM.Comum.typMaterialRequisicao
    ''' <summary>
    ''' Holds the result of funProcuraLocalizacao_CM: empty when the organ is unknown, rejected as
    ''' synthetic when the first character is "S", and otherwise the text after the first space
    ''' becomes the field Description.
    ''' </summary>
    Dim locString As String = ""
    ''' <summary>
    ''' Read in sbbButtonBar_Limpa from the inPermiteClassificacaoDiferente parameter; when False,
    ''' ValidaCdMaterial accepts only materials whose class matches every item already in
    ''' locMaterial.
    ''' </summary>
    Dim locPermiteClassificacao As Boolean
    ''' <summary>
    ''' Class of the material last checked by ValidaCdMaterial, set only while classes are
    ''' restricted; txtqtdePedida_Leave copies it into each new manual item.
    ''' </summary>
    Dim locClasse As Short
    ''' <summary>
    ''' Set by cmdCancelar_Click so that Imprimir and txtnrPedido_Leave stop reopening the organ
    ''' panel for an order whose first item has no organ; sbbButtonBar_Limpa clears it.
    ''' </summary>
    Dim locCancelGravaOrgao As Boolean
    ''' <summary>
    ''' True after sbbButtonBar_Limpa, which makes txtnrPedido_Leave ask before altering an existing
    ''' order; cmdGrava_Click sets it False so the automatic reload that follows skips that
    ''' question.
    ''' </summary>
    Dim locAtualiza As Boolean
    ''' <summary>
    ''' Validity date found for the emission year and the unit returned by funProcuraUGAlmoxarifado;
    ''' written to UNIDADEGESTORAxPROCESSOPESQUISA.
    ''' </summary>
    Dim locDtVigenciaUG As Date
    Public WithEvents txtqtdePedida As ISUMask
    ''' <summary>
    ''' Organ panel: it is made visible with focus on mskcdOrgao when a loaded order's first item
    ''' has organ 0, and cmdCancelar_Click, cmdGrava_Click and sbbButtonBar_Limpa hide it again.
    ''' </summary>
    Public WithEvents SSPanel1 As ISUPictureBox
    Public WithEvents mskcdAlmoxarifado As ISUMask
    Public WithEvents txtnrPedido As ISUMask
    Public WithEvents mskdtEmissao As ISUMask
    Public WithEvents txtnrRequisicao As ISUMask
    Public WithEvents mskcdMaterial As ISUMask
    Public WithEvents trgMaterial As ISUGrid
    Public WithEvents cmdCancelar As ISUCommandButton
    Public WithEvents cmdGrava As ISUCommandButton
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskcdOrgao As ISUMask
    Public WithEvents mskcdLocalReduzido As ISUMask
    Public WithEvents lbldaMaterial As ISULabel
    Public WithEvents lblDsUnidade As ISULabel
    Public WithEvents txtDsPrazo As ISUMask
    Public WithEvents txtDsGarantia As ISUMask
    Public WithEvents picResto As ISUPictureBox

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Closes the organ panel without writing. It flags locCancelGravaOrgao so the panel is not
    ''' forced open again until Limpa, disables cmdGrava and re-enables the four bar buttons that
    ''' opening the panel had disabled.
    ''' </summary>
    Sub cmdCancelar_Click()
        Try
            locCancelGravaOrgao = True
            SSPanel1.Visible() = False
            cmdGrava.Enabled() = False
            sbbButtonBar.Buttons("Grava").Enabled() = True
            sbbButtonBar.Buttons("Exclui").Enabled() = True
            sbbButtonBar.Buttons("Imprime").Enabled() = True
            sbbButtonBar.Buttons("Limpa").Enabled() = True
        Catch Ex As Exception
            ' Errors are shown through supRetornaErroTraduzido and the event ends without
            ' rethrowing, the same pattern used by the other handlers.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Writes the organ in mskcdOrgao into cdLocalReduzido of every ItemPedido row of the current
    ''' warehouse and order, then empties the grid and reopens the order field. Focusing that field
    ''' and sending TAB makes txtnrPedido_Leave run again, so the order reloads with its new organ;
    ''' locAtualiza False keeps that reload from asking whether to alter the order.
    ''' </summary>
    Sub cmdGrava_Click()
        Try
            'Verifica se campo foi preenchido.
            If Not supCampoPreenchido(mskcdOrgao) Then Exit Sub
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
            ' The organ code goes into cdLocalReduzido as a number and the order number is quoted
            ' as text, as in the other queries on these tables.
            glbSQL = "UPDATE ITEMPEDIDO SET cdLocalReduzido = " & fugAjustaCampoSQL(mskcdOrgao.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
            ' On failure the cursor is restored before the warning so the form is not left showing
            ' the hourglass.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpBlindagem, glbPlataforma) Then
                supRollback()
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
                supSMsgBox("Erro na atualização da tabela ItemPedido. Transação não realizada!", vbExclamation)
                Exit Sub
            End If
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            'Limpando o Grid e o Label
            VB6ArrayMethods.Redim6(locMaterial, 0, 0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)
            SSPanel1.Visible() = False
            sbbButtonBar.Buttons("Limpa").Enabled() = True
            txtnrPedido.Enabled() = True
            locAtualiza = False
            supVoltaCampo(txtnrPedido)
            SendKeys("{TAB}", False)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Opens the warehouse lookup; a non-empty glbItemSelect means a choice was made, and the TAB
    ''' moves focus on so that mskcdAlmoxarifado_Leave validates it.
    ''' </summary>
    Sub mskcdAlmoxarifado_ButtonClick()
        Try
            'Chama a função de consulta Almoxarifado.
            funConsultaTabela(62, "", False)
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Organ lookup for manual items; glbParametro carries the emission year into the lookup, set
    ''' before the call in the same way as in mskcdOrgao_ButtonClick.
    ''' </summary>
    Sub mskcdLocalReduzido_ButtonClick()
        Try
            glbParametro = Year(mskdtEmissao.FormattedText)
            Call funConsultaTabela(53, "", False)
            If glbItemSelect <> "" Then
                mskcdLocalReduzido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Checks the organ of a manual item: it must be filled, registered for the emission year, not
    ''' synthetic, and permitted to the user. Each failure shows a message, returns focus to the
    ''' field and returns False. The Description is cleared first so a rejected code does not keep
    ''' the previous organ's name.
    ''' </summary>
    Private Function ValidaCdLocalReduzido() As Boolean

        ValidaCdLocalReduzido = False

        Try


            If Not supCampoPreenchido(mskcdLocalReduzido) Then
                Exit Function
            End If

            mskcdLocalReduzido.Description = ""


            If mskcdLocalReduzido.Text <> "" Then
                locString = funProcuraLocalizacao_CM(mskcdLocalReduzido.Text, Year(mskdtEmissao.FormattedText), "TODOS")

                If locString = "" Then
                    supSMsgBox("Órgão requisitante não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdLocalReduzido)
                    Exit Function
                Else
                    If Left(locString, 1) = "S" Then
                        supSMsgBox("Não é possível utilizar órgão requisitante sintético.", vbExclamation)
                        supVoltaCampo(mskcdLocalReduzido)
                        Exit Function
                    End If
                    ' Keeps the text after the first space as the name. Example: locString "A
                    ' Secretaria" has length 12 and its first space at position 2, so Right keeps
                    ' the last 10 characters, "Secretaria".
                    mskcdLocalReduzido.Description = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))
                End If
            End If

            'Verifica se o usuário tem permissão de acesso ao Local Reduzido
            If Not funUsuarioXOrgaoVerificaPermissao(mskcdLocalReduzido.Text, Year(mskdtEmissao.FormattedText)) Then
                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante.", vbExclamation)
                supVoltaCampo(mskcdLocalReduzido)
                Exit Function
            End If

            ValidaCdLocalReduzido = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Validates the manual organ on leaving, except when focus went to the grid or the button bar,
    ''' so that selecting a row or pressing a bar button does not trigger the organ messages.
    ''' </summary>
    Sub mskcdLocalReduzido_Leave()
        Try
            'check if we are working on cancel click
            If Me.Form.ActiveControl6 Is trgMaterial Then Exit Sub

            If Me.Form.ActiveControl6 Is sbbButtonBar Then Exit Sub

            If Not supValidaCampo(mskcdLocalReduzido) Then Exit Sub

            If Not ValidaCdLocalReduzido() Then Exit Sub

            'atualiza grid para habilitar o botao grava quando o primeiro material eh digitado
            trgMaterial.Refresh(0)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Material lookup through the paginated lookup form owned by Me.Form; the chosen code lands in
    ''' mskcdMaterial and the TAB fires its Leave validation.
    ''' </summary>
    Sub mskcdMaterial_ButtonClick()
        Try
            'chama form de consulta
            sugConsultaTabelaPaginada(Me.Form, 58, True)
            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    Sub mskcdOrgao_ButtonClick()
        Try
            'VARIÁVEL GLOBAL USADA NA FUNÇÃO
            glbParametro = Year(mskdtEmissao.FormattedText)
            ' CHAMA A função de consulta localização reduzida.
            funConsultaTabela(53, "", False)
            ' An empty glbItemSelect means the lookup was closed without a choice, so the panel's
            ' organ code stays untouched.
            If glbItemSelect <> "" Then
                mskcdOrgao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Validates the organ typed in the panel with the same rules as ValidaCdLocalReduzido.
    ''' cmdGrava is enabled only here, after every check passes, and focus moves to it, so the
    ''' UPDATE in cmdGrava_Click follows an accepted organ. An empty code skips the checks and
    ''' leaves the Description blank.
    ''' </summary>
    Sub mskcdOrgao_Leave()

        Try
            ' se for sintético não é permitido
            ' verifica se campo foi preenchido.
            If Not supValidaCampo(mskcdOrgao) Then Exit Sub

            mskcdOrgao.Description = ""

            If mskcdOrgao.Text <> "" Then
                locString = funProcuraLocalizacao_CM(mskcdOrgao.Text, Year(mskdtEmissao.FormattedText), "TODOS")
                If locString = "" Then
                    supSMsgBox("Órgão requisitante não cadastrado!", vbExclamation)
                    supVoltaCampo(mskcdOrgao)
                    Exit Sub
                Else
                    If Left(locString, 1) = "S" Then
                        supSMsgBox("Não é possível utilizar órgão requisitante sintético!", vbExclamation)
                        supVoltaCampo(mskcdOrgao)
                        Exit Sub
                    End If
                    mskcdOrgao.Description = Right(locString, VB6Methods.Len6(locString) - InStr(locString, " "))
                    'Verifica se o usuário tem permissão de acesso ao Local Reduzido
                    If Not funUsuarioXOrgaoVerificaPermissao(mskcdOrgao.Text, Year(mskdtEmissao.FormattedText)) Then
                        supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante!", vbExclamation)
                        supVoltaCampo(mskcdOrgao)
                        Exit Sub
                    Else
                        cmdGrava.Enabled() = True
                        supVoltaCampo(cmdGrava)
                    End If
                End If
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected row, but only when it has no requisition; rows that came from a
    ''' requisition stay and the call does nothing. The target is trgMaterial.RowIndex rather than
    ''' the Row argument. Later slots shift down one place and the array shrinks by one: with rows 1
    ''' to 3 and row 2 selected, slot 2 takes a clone of slot 3, the bound drops to 2 and the grid
    ''' shows two rows with the last one selected.
    ''' </summary>
    Sub trgMaterial_RowDelete(ByVal Row As Integer)

        Try
            'Verifica se o item não tem requisição associada
            If Trim(locMaterial(trgMaterial.RowIndex).nrDocumento) = "" Then
                locMaterial(trgMaterial.RowIndex).nrDocumento = ""
                locMaterial(trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(trgMaterial.RowIndex).NmUnidade = ""
                locMaterial(trgMaterial.RowIndex).qtdePedida = ""
                For locIndice = trgMaterial.RowIndex To VB6ArrayMethods.UBound6(locMaterial, 1) - 1
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
                Next locIndice
                'Redimenciona o Grid  
                VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
                'Imprimindo as informações no grid.
                trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                ' Every remaining row is refreshed because each row after the removed one now
                ' holds different data.
                For locIndice = 1 To trgMaterial.Rows
                    trgMaterial.Refresh(locIndice)
                Next locIndice
                trgMaterial.RowIndex = trgMaterial.Rows
                ' Clears the entry fields and labels, which may still show the removed row after a
                ' double-click.
                txtnrRequisicao.Clear()
                mskcdMaterial.Clear()
                lbldaMaterial.Caption = ""
                lblDsUnidade.Caption = ""
                txtqtdePedida.Clear()
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Tooltip for a grid row. Rows with organ 0 say the item has no organ, permitted organs show
    ''' their Localizacao description, and others show a no-permission text; the same permission
    ''' rule produces the "X" in trgMaterial_Fetch.
    ''' </summary>
    Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Try
            If Val(locMaterial(Row).cdLocalReduzido) = 0 Then
                Value = "Item pedido sem identificação do órgão"
            ElseIf funUsuarioXOrgaoVerificaPermissao(locMaterial(Row).cdLocalReduzido, Year(mskdtEmissao.FormattedText)) Then
                Value = funRetornoDescricao(locMaterial(Row).cdLocalReduzido, "Localizacao", "cdLocalReduzido", "dsLocalizacao")
            Else
                Value = "Usuário sem permissão para acesso a informação do órgão"
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Lists the warehouse's consumable ('C') orders that have at least one ItemPedido row. The
    ''' join would repeat an order once per item, so DISTINCT keeps one line each. glbSQL is set
    ''' before funConsultaTabela is called, and with user-organ control on,
    ''' funUsuarioXOrgaoSQLPedidoCompra appends a further restriction.
    ''' </summary>
    Sub txtnrPedido_ButtonClick()
        Try
            'CHAMA A FUNÇÃO DE CONSULTA PEDIDO.
            glbSQL = "SELECT DISTINCT PEDIDO.cdAlmoxarifado, PEDIDO.nrPedido, PEDIDO.dtPedido, PEDIDO.dtAnoPesquisa, PEDIDO.nrPesquisa FROM Pedido, ItemPedido "
            glbSQL = glbSQL & " WHERE PEDIDO.cdAlmoxarifado = ITEMPEDIDO.cdAlmoxarifado"
            glbSQL = glbSQL & " AND PEDIDO.nrPedido = ITEMPEDIDO.nrPedido"
            glbSQL = glbSQL & " AND PEDIDO.cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL = glbSQL & " AND inAplicacao = 'C'"
            If glbinControlaUsuarioOrgao Then
                glbSQL &= funUsuarioXOrgaoSQLPedidoCompra()
            End If
            funConsultaTabela(27, "", False)
            If glbItemSelect <> "" Then
                txtnrPedido.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Lists the warehouse's requisitions with inAplicacao 'E' that no other order holds and that
    ''' have no cdOperacao 1 movement with qtdeFornecida above zero. The ItemPedido subquery
    ''' excludes only other order numbers, so requisitions already in the current order stay
    ''' selectable.
    ''' </summary>
    Sub txtnrRequisicao_ButtonClick()
        Try

            'FAZ SELEÇÃO DA REQUISIÇÃO MAIS RECENTE ATENDIDA SEM PEDIDO DO MATERIAL. PARA ALIMENTAR PEDIDO
            glbSQL = "SELECT * FROM Requisicao "
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL &= " AND inAplicacao = 'E' "
            glbSQL &= " AND NOT EXISTS "
            glbSQL &= " (SELECT nrRequisicao FROM ItemPedido "
            glbSQL &= " WHERE ItemPedido.cdAlmoxarifado = Requisicao.cdAlmoxarifado "
            glbSQL = glbSQL & " AND ItemPedido.nrPedido <> " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False) & " "
            glbSQL &= " AND ItemPedido.nrRequisicao = Requisicao.nrRequisicao ) "
            glbSQL &= " AND NOT EXISTS "
            glbSQL &= " (SELECT nrLancamento FROM Movimento "
            glbSQL &= " WHERE Movimento.cdAlmoxarifado = Requisicao.cdAlmoxarifado "
            glbSQL &= " AND Movimento.cdOperacao = 1 "
            glbSQL &= " AND Movimento.nrDocumento = Requisicao.nrRequisicao  "
            glbSQL &= " AND Movimento.qtdeFornecida > 0 ) "
            If glbinControlaUsuarioOrgao Then
                glbSQL = glbSQL & " AND cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If
            funConsultaTabela(20, "", False)
            If glbItemSelect <> "" Then
                txtnrRequisicao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current order after a chain of guards: delete permission, funVerificaMaterial on
    ''' every item, no NotaFiscalPedido row, no linked requisition outside the user's organs when
    ''' user-organ control is on, and no nrProcesso on the Pedido row. A second confirmation and
    ''' supVerificaAutorizacao follow. Then, inside one transaction and under the warehouse's table
    ''' lock, it removes the LC survey, writes the log and deletes the Pedido and ItemPedido rows.
    ''' Every guard failure exits before the transaction starts.
    ''' </summary>
    Sub sbbButtonBar_Exclui()

        ' Errors during the read-only checks go to TrataErroGeral, which only shows the translated
        ' message; no data has changed at that point.
        On Error GoTo TrataErroGeral

        'Confirma exclusão
        If Not supPermiteExclusao(Me.Form, False, True) Then Exit Sub

        ' An empty order, with upper bound 0, skips this loop; one material failing
        ' funVerificaMaterial ends the delete here without a message from this routine.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            'Verifica se o material possui algum tipo de movimentação, para excluir o pedido não precisa fazer consiste
            If Not funVerificaMaterial(locMaterial(locIndice).cdMaterial) Then Exit Sub
        Next locIndice

        ' verifica se ja foi atendido algum item deste pedido
        glbSQL = "SELECT * FROM NotaFiscalPedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then Exit Sub

        ' An invoice link blocks the delete, and the form is cleared so the order is no longer
        ' loaded.
        If Not snpxRef.EOF Then
            supSMsgBox("Existe nota fiscal para este pedido. Exclusão não permitida.", vbExclamation)
            supLimpaForm(Me.Form)
            snpxRef.Close()
            Exit Sub
        End If

        ' verifica se todos os itens das requisições, vinculadas a este pedido inserido por orgão, 
        ' pertencem aos orgãos (requisitantes) da permissão do usuário
        If glbinControlaUsuarioOrgao Then
            ' snpxRef is closed before it is reused for the organ query, which finds
            ' requisition-linked items whose organ is outside the user's list.
            snpxRef.Close()
            glbSQL = "SELECT * FROM ItemPedido, Requisicao WHERE "
            glbSQL &= " ItemPedido.cdAlmoxarifado = Requisicao.cdAlmoxarifado"
            glbSQL &= " AND ItemPedido.nrRequisicao = Requisicao.nrRequisicao"
            glbSQL = glbSQL & " AND ItemPedido.nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
            glbSQL = glbSQL & " AND ItemPedido.cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL = glbSQL & " AND Requisicao.cdLocalReduzido NOT IN " & funUsuarioXOrgaoSQLF2("")
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then Exit Sub
            If Not snpxRef.EOF Then
                supSMsgBox("Existem requisições vinculadas a este pedido de orgãos que o usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " não tem permissão. Exclusão não permitida.", vbExclamation)
                supLimpaForm(Me.Form)
                snpxRef.Close()
                Exit Sub
            End If
        End If

        ' Closes whichever query last used snpxRef: the invoice check, or the organ check when
        ' user-organ control is on.
        snpxRef.Close()
        'VERIFICA SE EXISTE UM PROCESSO LIGADO A ESTE PEDIDO DE COMPRA NO APOIO LICITAÇÕES E CONTRATOS
        glbSQL = "SELECT nrProcesso, dtAnoProcesso FROM Pedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
        glbSQL = glbSQL & " AND inAplicacao = 'C'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
            supRollback()
            GoTo Sair
        End If

        ' A nonzero nrProcesso means a purchase process was formalised for this order; that blocks
        ' the delete, and the message shows the process number and year.
        If snpxRef("nrProcesso").Value <> 0 Then
            supSMsgBox("Para este pedido de compra foi formalizado o Processo de Compra número " & snpxRef("nrProcesso").Value & ", do ano de " & snpxRef("dtAnoProcesso").Value & " no sistema de Licitações e Contratos. Exclusão não permitida.", vbExclamation)
            supLimpaForm(Me.Form)
            snpxRef.Close()
            Exit Sub
        End If
        snpxRef.Close()

        ' Second confirmation, asked only after every read-only check has passed.
        If Not supConfirmaExclusao() Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub
        ' From here errors go to TrataErro. MSGError.Tratada resumes at the failing statement,
        ' Desabilitada clears the form, and any other result leaves the form as it is.
        On Error GoTo TrataErro

        supBeginTrans()

        ' Locks the multi-user control entry named CTRLMULTIUSUARIO followed by the warehouse
        ' code, so the deletes run under that lock; if the lock fails, the transaction is rolled
        ' back.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        'Atualização da tabela de Pesquisas
        If Not funIntExcluiLicitacaoPesquisa() Then
            supRollback()
            GoTo Sair
        End If
        'Gera Log de atualização ( Se Houver )
        If Not supLogAtualizacao(mdiPrincipal.mnuPedMaterial, "EXC Pedido - Material de Consumo " & "cdAlmoxarifado:" & mskcdAlmoxarifado.Text & "; " & "nrPedido: " & txtnrPedido.Text) Then
            supRollback()
            GoTo Sair
        End If

        'Cria filtro para exclusão  da tabela Pedido.
        glbSQL = "DELETE FROM Pedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
        glbSQL = glbSQL & " AND inAplicacao = 'C'"
        'Exclui o pedido na tabela Pedido.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpBlindagem, glbPlataforma) Then
            supRollback()
            GoTo Sair
        End If

        'Cria filtro para exclusão  da tabela ItemPedido.
        glbSQL = "DELETE FROM ItemPedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpBlindagem, glbPlataforma) Then
            supRollback()
            GoTo Sair
        End If
        supCommitTrans()

' Sair clears the form after success and after each failure that jumps here, so either outcome
' leaves the form reset.
Sair:
        supLimpaForm(Me.Form)
        Exit Sub


TrataErro:
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                supLimpaForm(Me.Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

TrataErroGeral:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub
    'Chama a sub de impressão do pedido de compra e material de consumo
    Private Sub Imprimir()

        ' Prints the order unless its first item has organ 0 and the panel was not cancelled. In
        ' that case the bar buttons are disabled, the organ panel opens with focus on mskcdOrgao,
        ' and nothing is printed on this call. Reading locMaterial(1) expects at least one loaded
        ' item; with none, the access throws and the Catch shows the translated error.
        Try

            If Me.locMaterial(1).cdLocalReduzido = 0 And Me.locCancelGravaOrgao = False Then

                Me.sbbButtonBar.Buttons("Grava").Enabled = False
                Me.sbbButtonBar.Buttons("Exclui").Enabled = False
                Me.sbbButtonBar.Buttons("Imprime").Enabled = False
                Me.sbbButtonBar.Buttons("Limpa").Enabled = False

                Me.SSPanel1.Visible = True

                ' subFazSeForTipo applies the position (top 600, left 60) only when SSPanel1 is an
                ' SUControls.SUPictureBox.
                subFazSeForTipo(Of SUControls.SUPictureBox)(Me.SSPanel1, Sub(x)
                                                                            x.Top = 600
                                                                            x.Left = 60
                                                                        End Sub)
                supVoltaCampo(Me.mskcdOrgao)

                Exit Sub
            End If

            ' glbinImprimePedido chooses the route: the native variable print with type "P" and
            ' the order number passed twice, or the CrystalReport route named by the enumeration.
            ' Any other setting only warns.
            If glbinImprimePedido = TipoImpressaoMovimento.PedidoCompraMaterialConsumo_Nativo Then
                subImprimeVariavel("P", glbcdPedido, mskcdAlmoxarifado.Text, txtnrPedido.Text, txtnrPedido.Text, " ", "", "", Year(Me.mskdtEmissao.FormattedText), True, "")
            ElseIf glbinImprimePedido = TipoImpressaoMovimento.PedidoCompraMaterialConsumo_CrystalReport Then
                Call funFDImprimePedidoCompra(txtnrPedido.Text, mskcdAlmoxarifado.Text, False)
            Else
                supSMsgBox("Atenção! O pedido de compra não poderá ser impresso porque o sistema não está parametrizado para impressão do mesmo!", vbExclamation)
            End If

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub
    Sub sbbButtonBar_Imprime()

        Imprimir()
    End Sub
    ''' <summary>
    ''' Resets the form for a new order. The warehouse and manual-organ fields take the user
    ''' defaults when these are nonzero, every other entry and the organ panel are cleared, both
    ''' item arrays are emptied, Grava, Exclui, Imprime and cmdGrava are disabled, and the entry
    ''' fields are re-enabled. Focus then returns to the warehouse. It also re-reads
    ''' locPermiteClassificacao and sets locAtualiza, so loading an existing order asks before
    ''' altering it.
    ''' </summary>
    Sub sbbButtonBar_Limpa()
        Try


            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            Else
                mskcdAlmoxarifado.Clear()
            End If
            txtnrPedido.Clear()
            mskdtEmissao.Clear()
            txtnrRequisicao.Clear()
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Clear()
            mskcdLocalReduzido.Clear()
            If glbcdOrgaoPadrao <> 0 Then
                mskcdLocalReduzido.Text = glbcdOrgaoPadrao
            End If
            txtDsPrazo.Clear()
            txtDsGarantia.Clear()
            mskcdOrgao.Clear()
            mskcdOrgao.Description = ""
            locCancelGravaOrgao = False

            'Ao limpar, o campo ficará como Atualizar. 
            locAtualiza = True
            cmdGrava.Enabled() = False
            'Limpando o Grid e o Label
            VB6ArrayMethods.Redim6(locMaterial, 0, 0)
            VB6ArrayMethods.Redim6(locMaterialPesquisa, 0, 0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)
            sbbButtonBar.Buttons("Grava").Enabled() = False
            sbbButtonBar.Buttons("Exclui").Enabled() = False
            sbbButtonBar.Buttons("Imprime").Enabled() = False

            mskcdAlmoxarifado.Enabled() = True
            txtnrRequisicao.Enabled() = True
            mskcdLocalReduzido.Enabled() = True
            mskcdMaterial.Enabled() = True
            mskcdLocalReduzido.Enabled() = True
            txtqtdePedida.Enabled() = True
            mskcdLocalReduzido.Enabled() = True
            mskdtEmissao.Enabled() = True
            ' picResto stays disabled until mskdtEmissao_Leave accepts a date.
            picResto.Enabled() = False
            txtnrPedido.Enabled() = True
            SSPanel1.Visible() = False
            ' The quantity mask is reapplied from glbMascaraQtdeMaterial; txtqtdePedida_Enter
            ' strips the formatting while the value is edited.
            txtqtdePedida.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.qtdeMaterial)

            'só permite informar requisição se permitido pelo parâmetro ElaboracaoPedidoComRequisicao
            If Not glbinRequisicaoPendente Then
                txtnrRequisicao.Enabled = False
            End If

            ' se o parâmetro do sistema (inPermiteClassificacaoDiferente) for igual a 1 pode receber qualquer classificação
            locPermiteClassificacao = CBool(funLeParametro("inPermiteClassificacaoDiferente"))

            supVoltaCampo(mskcdAlmoxarifado)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the first-paint flag and applies the standard button permissions, transparent labels
    ''' and centring; the organ panel starts hidden.
    ''' </summary>
    Sub Form_Load()
        Try

            locPrimeiraVez = True

            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supCentralizaForm(Me.Form)
            SSPanel1.Visible() = False
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form once, on the first paint after load; later repaints find locPrimeiraVez
    ''' False and do nothing.
    ''' </summary>
    Sub Form_Paint()
        Try
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Errors while closing go to supTrataErro rather than to the message box used by the other
    ''' handlers.
    ''' </summary>
    Sub Form_Unload(ByRef Cancel As Short)
        Try
            'Fecha o snpxRef, liberando as tabelas da base de dados
            If Not snpxRef Is Nothing Then
                snpxRef.Close()
            End If
        Catch Ex As Exception
            supTrataErro(Err, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Removes the price survey tied to the order from the LC database before the order is deleted.
    ''' It returns True (-1) at once when glbinIntegradoLC is off. Otherwise it reads dtAnoPesquisa
    ''' and nrPesquisa from the Pedido row, refuses while a Solicitacao row with inStatus 1 exists
    ''' for that survey, and refuses a survey that already has an nrProcesso. It asks before
    ''' deleting a survey without one, then deletes the survey, its items, organs and schedule and
    ''' bumps the integration version.
    ''' </summary>
    Private Function funIntExcluiLicitacaoPesquisa() As Short
        'Verifica se existe pesquisa no Apoio Licitação.
        Dim locRecordSetSolicitaProcesso As DAORecordset
        Dim locRecordSetProcessoPesquisa As DAORecordset

        On Error GoTo TrataErroGeral

        'Verifica se o sistema de Licitações tem que ser integrado ao de Compras.
        If Not glbinIntegradoLC Then
            funIntExcluiLicitacaoPesquisa = True
            Exit Function
        End If

        ' The result stays 0 until the final assignment, so each GoTo Sair and the TrataErro exit
        ' report failure to sbbButtonBar_Exclui.
        funIntExcluiLicitacaoPesquisa = 0

        On Error GoTo TrataErro

        'Acessa a tabela Pedido para verificar se existe processo vinculado a esta requisiçao.
        glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
        glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
            GoTo Sair
        End If
        ' No Pedido row for this warehouse and number ends the routine with a read-error message.
        If snpxRef.EOF Then
            supSMsgBox("Erro de Leitura da tabela Pedido." & Chr(13) & "A alteração não é permitida.", vbExclamation)
            snpxRef.Close()
            GoTo Sair
        End If
        glbSQL = "select dtAnoProcesso, nrProcesso"
        glbSQL = glbSQL & " from Solicitacao"
        ' The survey year and number are read from the Pedido row held open in snpxRef; the fixed
        ' cdTipoProcesso and inStatus values narrow the Solicitacao match.
        glbSQL = glbSQL & " where dtAnoProcesso = " & snpxRef("dtAnoPesquisa").Value
        glbSQL &= "   and cdTipoProcesso = 99"
        glbSQL = glbSQL & "   and nrProcesso = " & snpxRef("nrpesquisa").Value
        glbSQL &= "   and inStatus = 1"
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetSolicitaProcesso) Then
            GoTo Sair
        End If
        If Not locRecordSetSolicitaProcesso.EOF Then
            supSMsgBox("Para este pedido de compra existe reserva de saldo para a Requisição de Compra de Nº " & locRecordSetSolicitaProcesso("nrProcesso").Value & "/" & locRecordSetSolicitaProcesso("dtAnoProcesso").Value & String.Format(" no {0}. Para dar seguimento na exclusão é necessário que seja efetuada a Dispensa da Reserva de Recurso no {1}.", "GARMETIX LC", "GARMETIX LC"), vbExclamation)
            locRecordSetSolicitaProcesso.Close()
            GoTo Sair
        End If
        locRecordSetSolicitaProcesso.Close()
        glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa = " & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetProcessoPesquisa) Then
            GoTo Sair
        End If
        ' A survey with a nonzero nrProcesso cannot be removed, and one without it is deleted only
        ' if the user answers Yes. When no ProcessoPesquisa row exists, the deletes below still
        ' run with the same year and number.
        If Not locRecordSetProcessoPesquisa.EOF Then
            If locRecordSetProcessoPesquisa("nrProcesso").Value <> 0 Then
                supSMsgBox("Processo de compra já formalizado." & Chr(13) & "A alteração não é permitida.", vbExclamation)
                locRecordSetProcessoPesquisa.Close()
                snpxRef.Close()
                GoTo Sair
            Else
                ' glbSQL is reused here to hold the prompt text, not SQL.
                glbSQL = "Existe uma pesquisa de preços vinculada a este pedido. Deseja prosseguir com a exclusão?"

                If supFMsgBox(glbSQL, vbYesNo + vbQuestion, 0) = vbNo Then
                    locRecordSetProcessoPesquisa.Close()
                    snpxRef.Close()
                    GoTo Sair
                End If
            End If
        End If

        ' Deletes from ProcessoPesquisa, ItemPesquisa, OrgaoPesquisa and CronogramaPesquisa in the
        ' LC database, all keyed by survey year and number; any failure jumps to Sair with the
        ' result still 0.
        glbSQL = "DELETE FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa = " & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " and nrPesquisa=" & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If

        glbSQL = "DELETE FROM OrgaoPesquisa WHERE dtAnoPesquisa=" & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " AND nrPesquisa=" & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        glbSQL = "DELETE FROM CronogramaPesquisa WHERE dtAnoPesquisa =" & snpxRef("dtAnoPesquisa").Value
        glbSQL = glbSQL & " and nrPesquisa=" & snpxRef("nrpesquisa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        ' The integration version is bumped only after all four deletes have succeeded, and then
        ' the result becomes True.
        clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()
        funIntExcluiLicitacaoPesquisa = True
        On Error Resume Next
        locRecordSetProcessoPesquisa.Close()
        snpxRef.Close()
        Exit Function

' TrataErro reports the error number and text and leaves the result at 0.
TrataErro:
        supSMsgBox("Ocorreu o seguinte erro ao tentar gravar no LC." & Chr(13) & "Erro " & CStr(Err.Number) & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function

' Sair closes both recordsets under On Error Resume Next, so closing a recordset that was not
' opened raises no second error.
Sair:
        On Error Resume Next
        locRecordSetProcessoPesquisa.Close()
        snpxRef.Close()
        Exit Function

TrataErroGeral:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function

    End Function

    'Verifica se existe pesquisa no Apoio Licitação.
    Private Function funIntLicitacaoPesquisa() As Short
        'Verifica se existe solicitação no Apoio Licitação.
        Dim locRecordSetSolicitaProcesso As DAORecordset
        'Verifica se existe pesquisa no Apoio Licitação.
        Dim locRecordSetPesquisa As DAORecordset
        Dim locRecordSetParametros As DAORecordset
        Dim locpesquisaNova As Short
        Dim locRecordSetItemPedido As DAORecordset
        Dim locRecordSetGrupoParametro As DAORecordset

        ' Mirrors the order into an LC price survey; with glbinIntegradoLC off it returns True at
        ' once. Otherwise it picks the survey number and upserts ProcessoPesquisa and its
        ' UNIDADEGESTORAxPROCESSOPESQUISA link. It then rebuilds ItemPesquisa with one row per
        ' distinct material and summed quantity, rebuilds OrgaoPesquisa from the requisitions and
        ' CronogramaPesquisa from the summed items, and bumps nrVersao of IntegraParametrosLCCM in
        ' both databases. Any failing statement jumps to Sair, which calls supRollback and leaves
        ' the result at 0.
        On Error GoTo TrataErroGeral

        'Verifica se o sistema de Licitações tem que ser integrado ao de Compras.
        If Not glbinIntegradoLC Then
            funIntLicitacaoPesquisa = True
            Exit Function
        End If

        ' The result stays 0 until every step has succeeded, so each early exit reports failure.
        funIntLicitacaoPesquisa = 0
        Dim locRGF As String = ""
        Dim locCdOrgao As String = ""

        On Error GoTo TrataErro

        ' An enabled Exclui button selects the existing-order path. The order's Pedido row gives
        ' the survey to reuse, and the same solicitation and formalised-process checks used in
        ' deletion block the change.
        If Me.sbbButtonBar.Buttons("Exclui").Enabled = True Then
            'Acessa a tabela Pedido para verificar se existe processo vinculado a esta requisiçao.
            glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
            glbSQL = glbSQL & " AND inAplicacao = 'C'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
                GoTo Sair
            End If
            If snpxRef.EOF Then
                supSMsgBox("Erro de Leitura da tabela Pedido." & Chr(13) & "A alteração não é permitida.", vbExclamation)
                snpxRef.Close()
                If Not locRecordSetPesquisa Is Nothing Then locRecordSetPesquisa.Close()
                GoTo Sair
            End If
            glbSQL = "select dtAnoProcesso, nrProcesso"
            glbSQL = glbSQL & " from Solicitacao"
            glbSQL = glbSQL & " where dtAnoProcesso = " & snpxRef("dtAnoPesquisa").Value
            glbSQL &= "   and cdTipoProcesso = 99"
            glbSQL = glbSQL & "   and nrProcesso = " & snpxRef("nrpesquisa").Value
            glbSQL &= "   and inStatus = 1"
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetSolicitaProcesso) Then
                GoTo Sair
            End If
            If Not locRecordSetSolicitaProcesso.EOF Then
                supSMsgBox("Para este pedido de compra existe reserva de saldo para a Requisição de Compra de Nº " & locRecordSetSolicitaProcesso("nrProcesso").Value & "/" & locRecordSetSolicitaProcesso("dtAnoProcesso").Value & String.Format(" no {0}. Para dar seguimento na alteração é necessário que seja efetuada a Dispensa da Reserva de Recurso no {1}.", "GARMETIX LC", "GARMETIX LC"), vbExclamation)
                locRecordSetSolicitaProcesso.Close()
                GoTo Sair
            End If
            locRecordSetSolicitaProcesso.Close()
            glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & snpxRef("dtAnoPesquisa").Value
            glbSQL = glbSQL & " AND nrPesquisa = " & snpxRef("nrpesquisa").Value
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetPesquisa) Then
                GoTo Sair
            End If
            ' An existing survey keeps its number: locpesquisaNova becomes True and locNrPesquisa
            ' takes nrpesquisa, so no new sequence number is drawn below.
            If Not locRecordSetPesquisa.EOF Then
                locpesquisaNova = True
                locNrPesquisa = locRecordSetPesquisa("nrpesquisa").Value
                If locRecordSetPesquisa("nrProcesso").Value <> 0 Then
                    supSMsgBox("Processo de compra já formalizado." & Chr(13) & "A alteração não é permitida.", vbExclamation)
                    locRecordSetPesquisa.Close()
                    GoTo Sair
                End If

            End If
            locRecordSetPesquisa.Close()
        End If

        ' Mid(FormattedText, 7, 4) takes characters 7 to 10 of the emission date, which hold the
        ' year in a dd/mm/yyyy text; every LC key below uses this value as the survey year.
        glbSQL = "SELECT * FROM ParametrosNumeracao "
        glbSQL = glbSQL & " WHERE dtAnoProcesso = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetParametros) Then
            GoTo Sair
        End If
        ' For a new survey, the next number is the year's nrSequenciaPesquisa + 1 (for example, 41
        ' gives 42), and the counter row is updated. A year without a counter row gets one
        ' inserted with every sequence at 0 except nrSequenciaPesquisa at 1, and the survey number
        ' becomes 1.
        If Not locpesquisaNova Then
            If Not locRecordSetParametros.EOF Then
                locNrPesquisa = locRecordSetParametros("nrSequenciaPesquisa").Value + 1
                glbSQL = "UPDATE ParametrosNumeracao SET nrSequenciaPesquisa = " & locNrPesquisa
                glbSQL = glbSQL & " WHERE dtAnoProcesso = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            Else
                'Insere o registro de parâmetro(s) de processo.
                glbSQL = "INSERT INTO ParametrosNumeracao ("
                glbSQL = glbSQL & " dtAnoProcesso "
                glbSQL = glbSQL & " , nrSequenciaProcesso"
                glbSQL = glbSQL & " , nrSequenciaConcorrencia"
                glbSQL = glbSQL & " , nrSequenciaTomadaPreco"
                glbSQL = glbSQL & " , nrSequenciaConvite"
                glbSQL = glbSQL & " , nrSequenciaConcurso "
                glbSQL = glbSQL & " , nrSequenciaLeilao "
                glbSQL = glbSQL & " , nrSequenciaDispensa"
                glbSQL = glbSQL & " , nrSequenciaInexigibilidade"
                glbSQL = glbSQL & " , nrSequenciaDispensavel"
                glbSQL = glbSQL & " , nrSequenciaPregao"
                glbSQL = glbSQL & " , nrSequenciaPesquisa) "
                glbSQL = glbSQL & " VALUES ("
                glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & " ,0"
                glbSQL = glbSQL & ", " & 1
                glbSQL = glbSQL & ")"
                locNrPesquisa = 1
            End If
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
                GoTo Sair
            End If
        End If
        locRecordSetParametros.Close()

        glbSQL = "SELECT * FROM ProcessoPesquisa WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetPesquisa) Then
            GoTo Sair
        End If
        ' Upserts the survey header by year and number. Both description columns get the same
        ' generated text, and text values are wrapped in double quotes after supDuplicaAspas. An
        ' empty deadline or warranty becomes a single space, and the emission date is written as a
        ' #mm/dd/yyyy# literal.
        If Not locRecordSetPesquisa.EOF Then
            glbSQL = "UPDATE ProcessoPesquisa SET "
            glbSQL = glbSQL & "dsPesquisa = " & """" & supDuplicaAspas("Pesquisa Gerada pelo Almoxarifado " & mskcdAlmoxarifado.Text & " - " & funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text) & ", Pedido de Compra número " & txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & """"
            glbSQL = glbSQL & ", daPesquisa = " & """" & supDuplicaAspas("Pesquisa Gerada pelo Almoxarifado " & mskcdAlmoxarifado.Text & " - " & funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text) & ", Pedido de Compra número " & txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & """"
            glbSQL = glbSQL & ", tpPesquisa = " & 1
            glbSQL = glbSQL & ", vlCotacao = " & 0
            glbSQL = glbSQL & ", stPesquisa = " & 0
            glbSQL = glbSQL & ", cdCondicaoPagamento = " & 0
            glbSQL = glbSQL & ", dsValidadeProposta = " & """" & supDuplicaAspas(" ") & """"
            glbSQL = glbSQL & ", dsPrazoExecucao = " & """" & supDuplicaAspas(IIf(String.IsNullOrEmpty(txtDsPrazo.Text), " ", txtDsPrazo.Text)) & """"
            glbSQL = glbSQL & ", dsGarantia = " & """" & supDuplicaAspas(IIf(String.IsNullOrEmpty(txtDsGarantia.Text), " ", txtDsGarantia.Text)) & """"
            glbSQL = glbSQL & ", dtExpedicao = " & "#" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", cdUnidadeGestora = " & funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locRGF)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        Else
            'Incluir no banco de dados as informações da Pesquisa.
            glbSQL = "INSERT INTO ProcessoPesquisa ("
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "cdFinalidade, "
            glbSQL = glbSQL & "nrPesquisa, "
            glbSQL = glbSQL & "dsPesquisa, "
            glbSQL = glbSQL & "daPesquisa, "
            glbSQL = glbSQL & "tpPesquisa, "
            glbSQL = glbSQL & "vlCotacao, "
            glbSQL = glbSQL & "stPesquisa, "
            glbSQL = glbSQL & "cdCondicaoPagamento, "
            glbSQL = glbSQL & "dsValidadeProposta, "
            glbSQL = glbSQL & "dsPrazoExecucao, "
            glbSQL = glbSQL & "dsGarantia, "
            ' inAntesConversao is added to the column list here and to the value list below under
            ' the same clsVersaoSistema.Sistema test, so the two lists keep the same length.
            If clsVersaoSistema.Sistema >= 5010300 Then
                glbSQL = glbSQL & "inAntesConversao, "
            End If
            glbSQL = glbSQL & "dtExpedicao, "
            glbSQL = glbSQL & "cdUnidadeGestora)"
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", 0"
            glbSQL = glbSQL & ", " & locNrPesquisa
            glbSQL = glbSQL & ", """ & supDuplicaAspas("Pesquisa Gerada pelo Almoxarifado " & mskcdAlmoxarifado.Text & " - " & funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text) & ", Pedido de Compra número " & txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas("Pesquisa Gerada pelo Almoxarifado " & mskcdAlmoxarifado.Text & " - " & funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text) & ", Pedido de Compra número " & txtnrPedido.Text & String.Format(", através do {0}", "GARMETIX CM")) & """"
            glbSQL = glbSQL & ", 1"
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", " & 0
            glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(IIf(String.IsNullOrEmpty(txtDsPrazo.Text), " ", txtDsPrazo.Text)) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(IIf(String.IsNullOrEmpty(txtDsGarantia.Text), " ", txtDsGarantia.Text)) & """"
            If clsVersaoSistema.Sistema >= 5010300 Then
                glbSQL = glbSQL & ",0"
            End If
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locRGF)
            glbSQL = glbSQL & ")"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        locRecordSetPesquisa.Close()
        ' The validity date depends on the emission year and on the unit that
        ' funProcuraUGAlmoxarifado returns for the warehouse; the same unit code is written to the
        ' link row below.
        locDtVigenciaUG = funProcuraDataVigenciaUGVigentes(Year(mskdtEmissao.Text), Val(funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locRGF)))
        glbSQL = "SELECT * FROM UNIDADEGESTORAxPROCESSOPESQUISA WHERE "
        glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetPesquisa) Then
            GoTo Sair
        End If
        If Not locRecordSetPesquisa.EOF Then
            'última versão do produto, atualiza o vinculo, caso o usuário tenha alterado o órgão requisitante antes de 
            'inserir o pedido de compra
            glbSQL = "UPDATE UNIDADEGESTORAxPROCESSOPESQUISA SET "
            glbSQL = glbSQL & "dtVigenciaUnidadeGestora = " & supRetornaDataSQL(locDtVigenciaUG)
            glbSQL = glbSQL & ", cdUnidadeGestora = " & Val(funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locRGF))
            glbSQL = glbSQL & ", dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " dtAnoPesquisa = " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & " AND nrPesquisa = " & locNrPesquisa
        Else
            'Inseri unidades gestoras do organograma
            glbSQL = "INSERT INTO UNIDADEGESTORAxPROCESSOPESQUISA ("
            glbSQL = glbSQL & "dtVigenciaUnidadeGestora, "
            glbSQL = glbSQL & "cdUnidadeGestora, "
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "nrPesquisa)"
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & supRetornaDataSQL(locDtVigenciaUG)
            glbSQL = glbSQL & ", " & Val(funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locRGF))
            glbSQL = glbSQL & ", " & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", " & locNrPesquisa
            glbSQL = glbSQL & ")"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        'deleta o item pesquisa para recriar
        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " and nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        ' Items are first written one per grid row, numbered from 1 in row order, and each number
        ' is also stored back in locMaterial(i).nrItem.
        Dim locNrItem_Pedido As Short = 0
        ' ID_TIPO_EXECUCAO is looked up once on the LC connection and reused for every inserted
        ' item.
        Dim locIDTIPOEXECUCAOPreauditoria As Integer = RetornaID_TIPO_EXECUCAO(glbDataBaseODBCLC, 1)
        'inclui itens no itempesquisa com os itens digitados pelo usuário
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            locNrItem_Pedido += 1
            locMaterial(locIndice).nrItem = locNrItem_Pedido
            Dim locsqlitempesquisa As String = String.Empty
            locsqlitempesquisa = "INSERT INTO ItemPesquisa ("
            locsqlitempesquisa = locsqlitempesquisa & "dtAnoPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "nrPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "Lote, "
            locsqlitempesquisa = locsqlitempesquisa & "nmLote, "
            locsqlitempesquisa = locsqlitempesquisa & "nrItem, "
            locsqlitempesquisa = locsqlitempesquisa & "cdMaterial, "
            locsqlitempesquisa = locsqlitempesquisa & "dsItemPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "daItemPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "qtItemPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "vlCotacaoItem, "
            locsqlitempesquisa = locsqlitempesquisa & "dsPrazoExecucaoItem, "
            locsqlitempesquisa = locsqlitempesquisa & "ID_TIPO_EXECUCAO) "
            locsqlitempesquisa = locsqlitempesquisa & "VALUES ("
            locsqlitempesquisa = locsqlitempesquisa & Mid(mskdtEmissao.FormattedText, 7, 4)
            locsqlitempesquisa = locsqlitempesquisa & ", " & locNrPesquisa
            locsqlitempesquisa = locsqlitempesquisa & ", " & 1
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", " & locNrItem_Pedido
            locsqlitempesquisa = locsqlitempesquisa & ", " & CInt(locMaterial(locIndice).cdMaterial)
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", " & supConverteNumeroFormatoAmericano(CDec(locMaterial(locIndice).qtdePedida))
            ' vlCotacaoItem is the material's last purchase price from
            ' funProcuravlUltimaCompraMaterial; numbers pass through
            ' supConverteNumeroFormatoAmericano before they go into the SQL text.
            locsqlitempesquisa = locsqlitempesquisa & ", " & supConverteNumeroFormatoAmericano(funProcuravlUltimaCompraMaterial(CInt(locMaterial(locIndice).cdMaterial)))
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", " & locIDTIPOEXECUCAOPreauditoria
            locsqlitempesquisa = locsqlitempesquisa & ")"
            If Not supCreateRecordset(locsqlitempesquisa, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
                GoTo Sair
            End If
        Next locIndice
        'preenche um recordset com os itens que o usuário digitou
        glbSQL = "SELECT  ItemPesquisa.Lote, ItemPesquisa.cdMaterial, Sum([qtItemPesquisa]) AS total"
        ' Grouping the rows just inserted yields one row per distinct material; only the material
        ' codes are kept, and the quantities are summed again from locMaterial below.
        glbSQL = glbSQL & " FROM ItemPesquisa"
        glbSQL = glbSQL & " GROUP BY ItemPesquisa.dtAnoPesquisa, ItemPesquisa.nrPesquisa, ItemPesquisa.Lote, ItemPesquisa.cdMaterial"
        glbSQL = glbSQL & " HAVING ItemPesquisa.dtAnoPesquisa=" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND ItemPesquisa.nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpSomenteLeitura, glbPlataformaLC, locRecordSetItemPedido) Then
            GoTo Sair
        End If
        'copia os itens para um array de materiais
        locRecordSetItemPedido.MoveFirst()
        'redimensiona o material array de pesquisas
        VB6ArrayMethods.Redim6(locMaterialPesquisa, 0, locRecordSetItemPedido.RecordCount)
        ' The array gets one slot per grouped row, numbered from 1 in the recordset's order, with
        ' each quantity starting at "0".
        For locIndice = 1 To locRecordSetItemPedido.RecordCount
            locMaterialPesquisa(locIndice).nrItem = locIndice
            locMaterialPesquisa(locIndice).cdMaterial = locRecordSetItemPedido("cdMaterial").Value
            locMaterialPesquisa(locIndice).qtdePedida = "0"
            locRecordSetItemPedido.MoveNext()
        Next locIndice
        locRecordSetItemPedido.Close()
        'recupera da pesquisa a qtde por item
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialPesquisa, 1)
            ' Sums the quantities of every grid row with the same material. Example: rows A 10, B
            ' 5 and A 3 give two entries, A 13 and B 5.
            Dim locindJ As Short = VB6ArrayMethods.UBound6(locMaterial, 1)
            For glbInd = 1 To locindJ
                If locMaterialPesquisa(locIndice).cdMaterial = locMaterial(glbInd).cdMaterial Then
                    locMaterialPesquisa(locIndice).qtdePedida = CDec(locMaterialPesquisa(locIndice).qtdePedida) + CDec(locMaterial(glbInd).qtdePedida)
                End If
            Next glbInd

        Next locIndice
        'recria o cronograma e o itempesquisa com as quantidades do pedido 
        glbSQL = "DELETE FROM ItemPesquisa WHERE dtAnoPesquisa =" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " and nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If

        ' Second pass: ItemPesquisa is rewritten with one item per distinct material, nrItem 1..n
        ' in locMaterialPesquisa order, and a lot name that cites the order number. The example
        ' above ends as two items, A 13 and B 5.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialPesquisa, 1)
            locMaterialPesquisa(locIndice).nrItem = locIndice
            Dim locsqlitempesquisa As String = String.Empty
            locsqlitempesquisa = "INSERT INTO ItemPesquisa ("
            locsqlitempesquisa = locsqlitempesquisa & "dtAnoPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "nrPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "Lote, "
            locsqlitempesquisa = locsqlitempesquisa & "nmLote, "
            locsqlitempesquisa = locsqlitempesquisa & "nrItem, "
            locsqlitempesquisa = locsqlitempesquisa & "cdMaterial, "
            locsqlitempesquisa = locsqlitempesquisa & "dsItemPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "daItemPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "qtItemPesquisa, "
            locsqlitempesquisa = locsqlitempesquisa & "vlCotacaoItem, "
            locsqlitempesquisa = locsqlitempesquisa & "dsPrazoExecucaoItem, "
            locsqlitempesquisa = locsqlitempesquisa & "ID_TIPO_EXECUCAO) "
            locsqlitempesquisa = locsqlitempesquisa & "VALUES ("
            locsqlitempesquisa = locsqlitempesquisa & Mid(mskdtEmissao.FormattedText, 7, 4)
            locsqlitempesquisa = locsqlitempesquisa & ", " & locNrPesquisa
            locsqlitempesquisa = locsqlitempesquisa & ", " & 1
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas("Gerado pelo Ped.Compra " & txtnrPedido.Text & String.Format(" no {0}", "GARMETIX CM")) & """"
            locsqlitempesquisa = locsqlitempesquisa & ", " & locMaterialPesquisa(locIndice).nrItem
            locsqlitempesquisa = locsqlitempesquisa & ", " & CInt(locMaterialPesquisa(locIndice).cdMaterial)
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", " & supConverteNumeroFormatoAmericano(CDec(locMaterialPesquisa(locIndice).qtdePedida))
            locsqlitempesquisa = locsqlitempesquisa & ", " & supConverteNumeroFormatoAmericano(funProcuravlUltimaCompraMaterial(CInt(locMaterialPesquisa(locIndice).cdMaterial)))
            locsqlitempesquisa = locsqlitempesquisa & ", """ & supDuplicaAspas(" ") & """"
            locsqlitempesquisa = locsqlitempesquisa & ", " & locIDTIPOEXECUCAOPreauditoria
            locsqlitempesquisa = locsqlitempesquisa & ")"
            If Not supCreateRecordset(locsqlitempesquisa, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
                GoTo Sair
            End If
        Next locIndice


        'deleta o órgão pesquisa para recriar
        glbSQL = "DELETE FROM OrgaoPesquisa WHERE dtAnoPesquisa=" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " AND nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If
        'inclui itens novamente
        Dim locRequisicao As String = ""
        ' Inserts one OrgaoPesquisa row each time the requisition number differs from the previous
        ' requisition item, skipping items typed by hand. cdOrgaoReduzido is always written as 0
        ' and nrProtocolo as a blank.
        locpesquisaNova = 0
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            'só inclui o orgão se o pedido originou de alguma requisição, por isso tem que ter o número da requisição para gravar.
            If Not Trim(locMaterial(locIndice).nrDocumento) = "" Then
                'incluí órgãos da requisição
                If locRequisicao <> Trim(locMaterial(locIndice).nrDocumento) Then
                    locRequisicao = Trim(locMaterial(locIndice).nrDocumento)
                    locCdOrgao = "0"
                    glbSQL = "INSERT INTO OrgaoPesquisa ("
                    glbSQL = glbSQL & "dtAnoPesquisa, "
                    glbSQL = glbSQL & "nrPesquisa, "
                    glbSQL = glbSQL & "cdOrgaoReduzido, "
                    glbSQL = glbSQL & "nrRequisicao, "
                    glbSQL = glbSQL & "nrProtocolo, "
                    glbSQL = glbSQL & "dtAnoExercicio) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
                    glbSQL = glbSQL & ", " & locNrPesquisa
                    glbSQL = glbSQL & ", " & locCdOrgao
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(locMaterial(locIndice).nrDocumento) & """"
                    glbSQL = glbSQL & ", ' '"
                    glbSQL = glbSQL & ", " & Mid(mskdtEmissao.FormattedText, 7, 4)
                    glbSQL = glbSQL & ")"
                    If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
                        GoTo Sair
                    End If
                End If
            End If

        Next locIndice

        'deleta o Cronograma para recriar
        glbSQL = "DELETE FROM CronogramaPesquisa WHERE dtAnoPesquisa =" & Mid(mskdtEmissao.FormattedText, 7, 4)
        glbSQL = glbSQL & " and nrPesquisa=" & locNrPesquisa
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            GoTo Sair
        End If

        'incui os itens recriando o Cronograma.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialPesquisa, 1)
            ' The schedule gets one delivery per distinct material, dated on the emission date,
            ' with the summed quantity and the same nrItem as in ItemPesquisa.
            glbSQL = "INSERT INTO CronogramaPesquisa ("
            glbSQL = glbSQL & "dtAnoPesquisa, "
            glbSQL = glbSQL & "nrPesquisa, "
            glbSQL = glbSQL & "Lote, "
            glbSQL = glbSQL & "nrItem, "
            glbSQL = glbSQL & "dtEntrega, "
            glbSQL = glbSQL & "qtItem) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Mid(mskdtEmissao.FormattedText, 7, 4)
            glbSQL = glbSQL & ", " & locNrPesquisa
            glbSQL = glbSQL & ", " & 1
            glbSQL = glbSQL & ", " & locMaterialPesquisa(locIndice).nrItem
            glbSQL = glbSQL & ", " & "#" & VB6Methods.Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(CDec(locMaterialPesquisa(locIndice).qtdePedida))
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
                GoTo Sair
            End If
        Next locIndice

        ' atualiza versão de integração LC-CM, modulo CM
        glbSQL = "UPDATE IntegraParametrosLCCM SET "
        ' nrVersao is incremented in the main database first and then in the LC one; each failure
        ' sets the result to False (0) and jumps to Sair.
        glbSQL = glbSQL & "nrVersao = nrVersao + 1 "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpBlindagem, glbPlataforma) Then
            funIntLicitacaoPesquisa = False
            GoTo Sair
        End If

        ' atualiza versão de integração LC-CM, modulo LC
        glbSQL = "UPDATE IntegraParametrosLCCM SET "
        glbSQL = glbSQL & "nrVersao = nrVersao + 1 "

        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpBlindagem, glbPlataformaLC) Then
            funIntLicitacaoPesquisa = False
            GoTo Sair
        End If
        funIntLicitacaoPesquisa = True
        On Error Resume Next
        locRecordSetPesquisa.Close()
        locRecordSetParametros.Close()
        locRecordSetGrupoParametro.Close()
        snpxRef.Close()
        Exit Function

TrataErro:
        supSMsgBox("Ocorreu o seguinte erro ao tentar gravar no LC." & Chr(13) & "Erro " & CStr(Err.Number) & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function

' Sair rolls back and closes the recordsets under On Error Resume Next; TrataErro above only
' reports the error.
Sair:
        On Error Resume Next
        supRollback()
        locRecordSetPesquisa.Close()
        locRecordSetParametros.Close()
        locRecordSetGrupoParametro.Close()
        snpxRef.Close()
        Exit Function

TrataErroGeral:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function

    End Function

    'Verifica consistências dos campos.
    Private Function ValidaCampos() As Boolean
        'cria o record da tabela de requisições para passar por referência e não perder os dados
        Dim snpxMovimento As DAORecordset

        ' Runs the warehouse, date and requisition checks in that order and stops at the first
        ' failure. ValidaNrRequisicao is called with parSaidaCampo False, so it closes the
        ' movement recordset itself and snpxMovimento only fills the ByRef slot.
        ValidaCampos = False

        Try


            If Not ValidaCdAlmoxarifado() Then Exit Function

            If Not ValidaDtEmissao() Then Exit Function

            If Not ValidaNrRequisicao(False, snpxMovimento) Then Exit Function

            ValidaCampos = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Function
        End Try


    End Function

    ''' <summary>
    ''' Checks the warehouse: filled, registered (funProcuraDsAlmoxarifado returns a non-blank
    ''' name), not a transfer warehouse, and permitted to the user. Each failure returns focus to
    ''' the field and returns False.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean

        ValidaCdAlmoxarifado = False

        Try
            'Verifica preenchimento do campo Almoxarifado.
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Function

            'over the use of mskCdAlmoxarifado.Description by mskcdAlmoxarifado.DBValue
            'it happens when the user clicks in the pedido number button for a created pedido to change
            'the mskCdAlmoxarifado gets disabled so it can't trigger an event to do the validation
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(mskcdAlmoxarifado.Text)
            If String.IsNullOrWhiteSpace(mskcdAlmoxarifado.Description) Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            'verifica se almoxarifado é um allmoxarifado de transferencia (AT)
            If funAlmoxarifadoTransferencia(mskcdAlmoxarifado.Text, True) Then
                'se for AT  exibe uma mensagem de erro e retorna o foco para o campo de Almoxarifado.
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ' verifica permissão de acesso para o almoxarifado.
            If Not funPermissaoAlmoxarifado(mskcdAlmoxarifado.Text) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            ValidaCdAlmoxarifado = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Validates the warehouse, then disables its field so the rest of the order is built for one
    ''' fixed warehouse until Limpa re-enables it. It also fills the emission date from
    ''' funProcuraDtMovimento.
    ''' </summary>
    Sub mskcdAlmoxarifado_Leave()

        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If Not ValidaCdAlmoxarifado() Then Exit Sub

            'Desabilitando o campo Almoxarifado.
            mskcdAlmoxarifado.Enabled() = False

            'Busca sempre a data do próximo dia útil do movimento
            mskdtEmissao.Text = funProcuraDtMovimento(mskcdAlmoxarifado.Text)

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Enter acts as TAB, and reaching 14 characters also sends TAB, moving on to the Leave
    ''' validation without an extra key.
    ''' </summary>
    Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)

        Try
            'Verifica se a tecla pressionada foi o enter, se for tecla tab é acionada
            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
            End If
            'Verifica se o campo está com 14 caracteres, obrigando a tecla tab a ser acionada
            If VB6Methods.Len6(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Validates mskcdMaterial and may rewrite it. The material must be filled, is translated from
    ''' a factory code when needed, must be a stock material rather than a patrimonial or works
    ''' item, must pass funVerificaMaterial, and must meet the class rule of
    ''' locPermiteClassificacao. Each failure returns focus to the field and returns False.
    ''' </summary>
    Private Function ValidaCdMaterial() As Boolean

        ValidaCdMaterial = False

        Dim cdMaterialFabrica As String

        Try


            'Verifica preenchimento do campo Material.
            If Not supCampoPreenchido(mskcdMaterial) Then Exit Function

            'Procura código do produto na tabela produto pelo o código  do produto digitado
            If VB6Methods.Len6(mskcdMaterial.Text) > 6 Or Not VB6Methods.IsNumeric6(mskcdMaterial.Text) Then
                ' Codes longer than 6 characters or not numeric go through
                ' funProcuraCdMaterialFabrica: "1234567" (7 characters) or "AB12" are looked up
                ' and replaced by the internal code, while "1234" is used as typed.
                cdMaterialFabrica = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)
                If Not String.IsNullOrWhiteSpace(cdMaterialFabrica) Then
                    mskcdMaterial.Text = cdMaterialFabrica
                Else
                    supSMsgBox("Material não cadastrado.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
            End If

            'Procura se existe controle de estoque (se for controlado)
            lbldaMaterial.Caption = funProcuraDaProduto(mskcdMaterial.Text, 1, 0)
            ' An empty name for type 1 means the code is not a stock material; a name for type 2
            ' selects the patrimonial message, and no name selects the works-and-services one.
            If lbldaMaterial.Caption = "" Then
                If VB6Methods.Len6(funProcuraDaProduto(mskcdMaterial.Text, 2, 0)) > 0 Then
                    supSMsgBox("Este material é um Bem Patrimonial.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                Else
                    supSMsgBox("Este material é de Obra e Serviço.", vbExclamation)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
            End If
            'Verifica se o item de estoque não está sem movimentação em um determinado período digitado

            If Not funVerificaMaterial(mskcdMaterial.Text) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If
            'Caso não seja permitido a digitação de materiais com classificação diferentes
            'em um mesmo almoxarifado verifica se a classificação do produto é a mesma que o
            'usuário está digitado para outros materiais 
            If locPermiteClassificacao = False Then
                ' locClasse keeps this material's class for txtqtdePedida_Leave, and every
                ' existing item must match it. With items of class "4", a class 4 material passes
                ' and a class 7 one is refused; an empty order accepts any class.
                locClasse = funProcuracdClasseReduzida(mskcdMaterial.Text)
                If VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                        If locMaterial(locIndice).cdClassificacao <> locClasse Then
                            supSMsgBox("Conforme parametrização do sistema, não é permitida a digitação de materiais com classificações diferentes em um mesmo Pedido de Compra.", vbExclamation)
                            supVoltaCampo(mskcdMaterial)
                            Exit Function
                        End If
                    Next locIndice
                End If
            End If

            ValidaCdMaterial = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Validates a manually typed material on leaving. It requires a filled organ first and clears
    ''' the material otherwise. It does nothing while a requisition number is typed or when focus
    ''' went to the grid. A blank material with existing items ends entry, moving to the bar when
    ''' Grava is enabled. When the duplicate check refuses, the quantity is cleared and focus
    ''' returns to the material.
    ''' </summary>
    Sub mskCdMaterial_Leave()
        Try

            If Not supCampoPreenchido(mskcdLocalReduzido) Then
                mskcdMaterial.Clear()
                Exit Sub
            End If
            If Trim(txtnrRequisicao.Text) <> "" Then Exit Sub
            'Testando para ver se está ativada a ação do botão cancelar.

            If Me.Form.ActiveControl6 Is trgMaterial Then Exit Sub
            If Not supValidaCampo(mskcdMaterial) Then Exit Sub
            'não insere itens se campo estiver em branco ( a não ser que seja o inicio do pedido).
            If String.IsNullOrEmpty(mskcdMaterial.Text) And VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                'Se o botão estiver ativo e o usuário clicar no botão
                'este voltará para o campo material.
                If sbbButtonBar.Buttons("Grava").Enabled Then
                    supVoltaCampo(sbbButtonBar)
                End If
                Exit Sub
            End If
            'SUP - 394 - Efeito cascata em pedidos de compra - 11/07/2007
            If Not ValidaCdMaterial() Then Exit Sub
            'Impede que o usurário digitar o mesmo material com a mesma requisição.
            If Not funVerificaDigitacaoMaterial(locMaterial, CInt(mskcdMaterial.Text), txtqtdePedida, CShort(mskcdLocalReduzido.Text), mskcdLocalReduzido.Description) Then
                txtqtdePedida.Clear()
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If


            'Apresentando a descrição da unidade do produto.
            lblDsUnidade.Caption = funProcuraDsUnidadeMaterial(mskcdMaterial.Text)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Delegates the date check to supValidaData with a Null second argument and returns True only
    ''' when that check accepts.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean

        ValidaDtEmissao = False

        Try

            If Not supValidaData(mskdtEmissao, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then
                Exit Function
            End If

            ValidaDtEmissao = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Accepts the date only when a warehouse is filled, then locks the date field and enables
    ''' picResto. ValidaNrRequisicao re-enables the date when a requisition is newer than it.
    ''' </summary>
    Sub mskdtEmissao_Leave()
        Try
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            If Not ValidaDtEmissao() Then Exit Sub

            mskdtEmissao.Enabled() = False
            picResto.Enabled() = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row into the entry fields; RowIndex 0 means no row is selected. The
    ''' organ is shown only when it is nonzero and permitted, and then mskcdLocalReduzido_Leave is
    ''' called to validate it and fill its name. Focus goes to the organ for manual rows and to the
    ''' requisition field for requisition rows.
    ''' </summary>
    Sub trgMaterial_DblClick()
        Try
            'A grid deverá aparecer zerada no início. só uma linha. 23/07/98 e a linha vem selecionada.
            If trgMaterial.RowIndex = 0 Then
                Exit Sub
            End If
            txtnrRequisicao.Text = locMaterial(trgMaterial.RowIndex).nrDocumento
            mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
            lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
            lblDsUnidade.Caption = locMaterial(trgMaterial.RowIndex).NmUnidade
            txtqtdePedida.Text = locMaterial(trgMaterial.RowIndex).qtdePedida
            ' Assigned here and again below when permitted; the branches below clear it when the
            ' organ is 0 or not permitted.
            mskcdLocalReduzido.Text = locMaterial(trgMaterial.RowIndex).cdLocalReduzido
            If Val(locMaterial(trgMaterial.RowIndex).cdLocalReduzido) <> 0 Then
                If funUsuarioXOrgaoVerificaPermissao(locMaterial(trgMaterial.RowIndex).cdLocalReduzido, Year(mskdtEmissao.FormattedText)) Then
                    mskcdLocalReduzido.Text = locMaterial(trgMaterial.RowIndex).cdLocalReduzido
                    Call mskcdLocalReduzido_Leave()
                Else
                    mskcdLocalReduzido.Clear()
                End If
            Else
                mskcdLocalReduzido.Clear()
            End If

            If Trim(txtnrRequisicao.Text) = "" Then
                supVoltaCampo(mskcdLocalReduzido)
            Else
                supVoltaCampo(txtnrRequisicao)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the grid text: column 1 is the requisition, 2 the organ, 3 the material code, 4 the
    ''' name, 5 the unit and 6 the quantity. The organ shows "X" when the user lacks permission and
    ''' stays blank when it is 0. The code is formatted with "0" and the quantity with the formatted
    ''' quantity mask.
    ''' </summary>
    Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            'Conteúdo do grid.
            Select Case col
                Case 1
                    Value = locMaterial(Row).nrDocumento
                Case 2
                    If Val(locMaterial(Row).cdLocalReduzido) <> 0 Then
                        If funUsuarioXOrgaoVerificaPermissao(locMaterial(Row).cdLocalReduzido, Year(mskdtEmissao.FormattedText)) Then
                            Value = locMaterial(Row).cdLocalReduzido
                        Else
                            Value = "X"
                        End If
                    Else
                        Value = ""
                    End If
                Case 3
                    Value = VB6Methods.Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 4
                    Value = locMaterial(Row).nmMaterial
                Case 5
                    Value = locMaterial(Row).NmUnidade
                Case 6
                    Value = VB6Methods.Format6(locMaterial(Row).qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.qtdeMaterialFormatado), 0, 0)
            End Select
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Enter on a row loads it as a double-click does, but without the organ field or the RowIndex
    ''' 0 check.
    ''' </summary>
    Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = vbKeyReturn Then
                txtnrRequisicao.Text = locMaterial(trgMaterial.RowIndex).nrDocumento
                mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
                lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
                lblDsUnidade.Caption = locMaterial(trgMaterial.RowIndex).NmUnidade
                txtqtdePedida.Text = locMaterial(trgMaterial.RowIndex).qtdePedida
                If String.IsNullOrEmpty(txtnrRequisicao.Text) Then
                    supVoltaCampo(mskcdMaterial)
                Else
                    supVoltaCampo(txtnrRequisicao)
                End If
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs only the field's generic validation; funIntLicitacaoPesquisa reads this text when it
    ''' writes dsGarantia.
    ''' </summary>
    Sub txtDsGarantia_Leave()
        Try
            Call supValidaCampo(txtDsGarantia)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs only the field's generic validation; funIntLicitacaoPesquisa reads this text when it
    ''' writes dsPrazoExecucao.
    ''' </summary>
    Sub txtDsPrazo_Leave()
        Try
            Call supValidaCampo(txtDsPrazo)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    '
    'Efeito cascata de alterações em Pedido de Compra 
    '
    Sub txtnrPedido_Leave()

        ' Normalises the order number, then loads an existing order into locMaterial or prepares a
        ' new one. locSolicita starts at -1, meaning editable, and an invoice for the order sets
        ' it to 0. The assignments below then disable Exclui, Grava and the quantity field,
        ' because -1 and 0 convert to True and False.
        Dim locSolicita As Short
        'recordset da requisição
        Dim snpxMovimento As DAORecordset
        'recordset da nota fiscal do pedido
        Dim snpxNotaFiscal As DAORecordset
        'recordset com o item pedido
        Dim snpxItemPedido As DAORecordset
        'recordset com o pedido
        Dim snpxPedido As DAORecordset

        locSolicita = -1

        Try


            If Not supValidaCampo(txtnrPedido) Then Exit Sub

            ' Outside general-order mode the number gets a year. "0012/YYYY" becomes "12/YYYY",
            ' with the leading zeros dropped before the slash, and "12" becomes "12/" followed by
            ' the emission year. A value that Val reads as 0 is left as typed. In general mode
            ' only the leading zeros are removed.
            If glbinPedidoGeral = vbUnchecked Then
                'Ao digitar o nr pedido, caso entre somente o numero sem ano, incluir o ano automático.
                If Val(txtnrPedido.Text) > 0 Then
                    If InStr(txtnrPedido.Text, "/") > 0 Then
                        ' as vezes ainda nao tem o ano, nesse caso dá problema - verificando caso o numero seja maior que 5 caracteres
                        txtnrPedido.Text = VB6Methods.Format6(Mid(txtnrPedido.Text, 1, InStr(txtnrPedido.Text, "/") - 1), "0", 0, 0) & Mid(txtnrPedido.Text, InStr(txtnrPedido.Text, "/"), VB6Methods.Len6(txtnrPedido.Text))
                    Else
                        txtnrPedido.Text = VB6Methods.Format6(txtnrPedido.Text, "0", 0, 0) & "/" & VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0)
                    End If
                End If
            Else

                txtnrPedido.Text = VB6Methods.Format6(txtnrPedido.Text, "0", 0, 0)
            End If


            '********** Verifica se Pedido ja foi cadastrado ****************************
            'Acessa a tabela Pedido para verificar se o número já foi cadastrado.
            glbSQL = "SELECT * FROM Pedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
            glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
            'prevent dataBase blocked error
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxPedido) Then
                supVoltaCampo(txtnrPedido)
                Exit Sub
            End If

            ' An existing row means an alteration. An invoice blocks changes, orders of
            ' application B or O are rejected and the form is cleared, and after Limpa the user
            ' must confirm the alteration.
            If Not snpxPedido.EOF Then
                ' aqui significa que é uma alteração

                '******************************** Verifica se já foi atendido algum item do pedido *****************************
                glbSQL = "SELECT cdAlmoxarifado FROM NotaFiscalPedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxNotaFiscal) Then
                    supVoltaCampo(txtnrPedido)
                    snpxPedido.Close()
                    Exit Sub
                End If

                If Not snpxNotaFiscal.EOF Then
                    'Se houve exclusão sistema não permite e limpa form
                    supSMsgBox("Pedido já atendido. Não pode ser alterado nem excluído.", vbExclamation)
                    locSolicita = 0
                End If
                snpxNotaFiscal.Close()

                If locSolicita = -1 Then

                    Select Case snpxPedido("inAplicacao").Value

                        Case "B"
                            supSMsgBox("Pedido é de Bens Patrimoniais." & Chr(13) & "Não pode ser alterado por esta funcionalidade.", vbExclamation)
                            supLimpaForm(Me.Form)
                            snpxPedido.Close()
                            Exit Sub
                        Case "O"
                            supSMsgBox("Pedido é de Obras e Serviços." & Chr(13) & "Não pode ser alterado por esta funcionalidade.", vbExclamation)
                            supLimpaForm(Me.Form)
                            snpxPedido.Close()
                            Exit Sub
                    End Select

                    If locAtualiza Then
                        'Se quiser alterar não faça nada, prossiga.
                        'Se não, limpa form."
                        If supFMsgBox("Pedido já cadastrado! Deseja Alterar? ", vbYesNo + vbQuestion, 0) <> vbYes Then
                            supLimpaForm(Me.Form)
                            snpxPedido.Close()
                            Exit Sub
                        End If
                    End If


                End If


                '***************************** Deixa botões exclusão,gravar,atualizar habilitados ********************************

                If Not locSolicita Then
                    ' Both branches assign locSolicita itself, so -1 enables and 0 disables
                    ' Exclui, Grava and the quantity field.
                    sbbButtonBar.Buttons("Exclui").Enabled() = locSolicita
                    sbbButtonBar.Buttons("Grava").Enabled() = locSolicita
                    txtqtdePedida.Enabled() = locSolicita

                Else
                    sbbButtonBar.Buttons("Exclui").Enabled() = locSolicita
                    sbbButtonBar.Buttons("Grava").Enabled() = locSolicita
                    txtqtdePedida.Enabled() = locSolicita
                End If
                'Os botões limpar tb. aparecem ativados.
                sbbButtonBar.Buttons("Imprime").Enabled() = True
                txtDsPrazo.Text = snpxPedido("dsPrazo").Value & ""
                txtDsGarantia.Text = snpxPedido("dsGarantia").Value & ""
                ' The stored date replaces the emission date, so the year checks and the grid's
                ' permission test use the order's own date.
                mskdtEmissao.Text = snpxPedido("dtPedido").Value

                glbSQL = "SELECT * FROM ItemPedido WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
                glbSQL = glbSQL & " AND nrPedido = " & fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.ctdTexto, False)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxItemPedido) Then
                    supVoltaCampo(txtnrPedido)
                    snpxPedido.Close()
                    Exit Sub
                End If
                'se algum dos itens está sem localização reduzida, o pedido é de almoxarifado geral
                If snpxItemPedido("cdLocalReduzido").Value = 0 And locCancelGravaOrgao = False Then
                    ' Only the first ItemPedido row is tested. An organ of 0 opens the organ panel
                    ' (unless it was cancelled) and stops loading, and cmdGrava_Click then writes
                    ' one organ to every item.
                    sbbButtonBar.Buttons("Grava").Enabled = False
                    sbbButtonBar.Buttons("Exclui").Enabled = False
                    sbbButtonBar.Buttons("Imprime").Enabled = False
                    sbbButtonBar.Buttons("Limpa").Enabled = False

                    SSPanel1.Visible = True

                    subFazSeForTipo(Of SUControls.SUPictureBox)(Me.SSPanel1, Sub(x)
                                                                                x.Top = 600
                                                                                x.Left = 60
                                                                            End Sub)
                    supVoltaCampo(Me.mskcdOrgao)

                    snpxItemPedido.Close()
                    snpxPedido.Close()
                    Exit Sub
                Else
                    ' Each item passes a permission check: items with their own organ use
                    ' funUsuarioXOrgaoVerificaPermissao, and items without one use the
                    ' requisition-based check on the whole order. One refusal stops the loading.
                    locIndice = 0
                    'tenta recuperar os dados que estavam no pedido de compra digitado manualmente para o pedido de compra
                    Do While Not snpxItemPedido.EOF
                        'pedido foi alterado por usuário
                        If Not IsNull(snpxItemPedido("cdLocalReduzido")) Then
                            'Verifica se o usuário tem permissão de acesso ao Local Reduzido
                            If Not funUsuarioXOrgaoVerificaPermissao(snpxItemPedido("cdLocalReduzido").Value, Year(mskdtEmissao.FormattedText)) Then
                                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido.", vbExclamation)
                                snpxItemPedido.Close()
                                supVoltaCampo(txtnrPedido)
                                snpxPedido.Close()
                                Exit Sub
                            End If
                            ' pedido veio do requisitante, o orgao veio da requisicao 
                        Else
                            If Not funUsuarioXOrgaoVerificaPermissaoPedidoRequisicao(txtnrPedido.Text, Val(mskcdAlmoxarifado.Text)) Then
                                supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a este Pedido.", vbExclamation)
                                snpxItemPedido.Close()
                                supVoltaCampo(txtnrPedido)
                                snpxPedido.Close()
                                Exit Sub
                            End If
                        End If
                        locIndice += 1
                        ' The array grows by one slot per row, and the new item sits at the upper
                        ' bound.
                        VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
                        locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).nrDocumento = snpxItemPedido("nrRequisicao").Value
                        locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdMaterial = snpxItemPedido("cdMaterial").Value
                        locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(snpxItemPedido("cdMaterial").Value, 1)
                        locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(snpxItemPedido("cdMaterial").Value)
                        locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).qtdePedida = snpxItemPedido("qtdePedida").Value
                        ' sempre que inserir ou alterar os dados do pedido e grid, ele grava a classificação, para impedir 
                        ' da possibilidade de digitar materiais de classificações diferentes caso poderemetro 
                        locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdClassificacao = CStr(funProcuracdClasseReduzida(snpxItemPedido("cdMaterial").Value))
                        'pedido foi incluído manualmente pelo usuário
                        If IsNull(snpxItemPedido("cdLocalReduzido")) Then
                            'Procura o órgão informado na requisição.
                            glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False)
                            glbSQL &= " AND nrRequisicao = '" & snpxItemPedido("nrRequisicao").Value & "'"
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxMovimento) Then
                                supVoltaCampo(txtnrPedido)
                                snpxItemPedido.Close()
                                snpxPedido.Close()
                                Exit Sub
                            End If
                            If Not snpxMovimento.EOF Then
                                locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = snpxMovimento("cdLocalReduzido").Value
                            Else
                                locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = 0
                            End If
                            snpxMovimento.Close()
                        Else
                            locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = snpxItemPedido("cdLocalReduzido").Value
                        End If
                        snpxItemPedido.MoveNext()
                    Loop
                    ' The grid shows every loaded item, with the last one selected.
                    trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                    trgMaterial.Refresh(0)
                    snpxItemPedido.Close()
                    ' The first item decides the entry mode: an order whose first item comes from
                    ' a requisition locks manual entry, and otherwise the requisition field is
                    ' disabled.
                    If Trim(locMaterial(1).nrDocumento) <> "" Then
                        mskcdMaterial.Enabled() = False
                        mskcdLocalReduzido.Enabled() = False
                        txtqtdePedida.Enabled() = False
                        mskcdLocalReduzido.Enabled() = False
                    Else
                        txtnrRequisicao.Enabled() = False
                    End If
                End If

            Else 'Efeito Cascata...

                ' Se for Geral, verifica
                If Not glbinPedidoGeral Then
                    ' New order outside general mode: a number without a slash gets the emission
                    ' year, and one with a slash must end in that year, so "12/YYYY" is accepted
                    ' only when YYYY is the emission year.
                    If Val(txtnrPedido.Text) > 0 Then
                        If InStr(txtnrPedido.Text, "/") = 0 Then
                            txtnrPedido.Text &= "/" & VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0)
                        ElseIf Right(txtnrPedido.Text, 4) <> VB6Methods.Format6(mskdtEmissao.FormattedText, "yyyy", 0, 0) Then
                            supSMsgBox("Ano do campo Número do Pedido deve ser igual ao ano da Data da Emissão.", vbExclamation)
                            supVoltaCampo(txtnrPedido)
                            snpxPedido.Close()
                            Exit Sub
                        End If
                    End If
                End If

                ' funConsisteCampoNumeracaoAno runs the final check on the number for the current
                ' mode.
                If Not funConsisteCampoNumeracaoAno(txtnrPedido.Text, glbinPedidoGeral) Then
                    supVoltaCampo(txtnrPedido)
                    snpxPedido.Close()
                    Exit Sub
                End If


                'Se não localizou o Pedido e permite pedido pendente então habilita os botões. A partir
                'de agora todos os botões aparecem ativados e enabled
                If locSolicita = 0 Then
                    sbbButtonBar.Buttons("Grava").Enabled() = False
                    sbbButtonBar.Buttons("Exclui").Enabled() = False
                Else
                    ' locSolicita is still -1 on this path, so Grava is enabled for the new order.
                    sbbButtonBar.Buttons("Grava").Enabled() = True

                End If
            End If
            snpxPedido.Close()
            ' The number field is locked once an order is loaded or started; cmdGrava_Click and
            ' Limpa re-enable it.
            txtnrPedido.Enabled() = False
            Exit Sub
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Validates txtnrRequisicao as a source of items, and a blank number passes. Otherwise the
    ''' requisition must exist, must not have application I, B or O, must belong to an organ the
    ''' user may use, must not sit in another order, must still have something to supply, and must
    ''' not be dated after the emission date. With parSaidaCampo True the grouped movement recordset
    ''' stays open in parRecordSetMovimento for the caller; with False it is closed.
    ''' </summary>
    Private Function ValidaNrRequisicao(ByVal parSaidaCampo As Boolean, ByRef parRecordSetMovimento As DAORecordset) As Boolean

        Dim locSQL As New System.Text.StringBuilder
        Dim snpxMovimento As DAORecordset


        ValidaNrRequisicao = False

        Try
            If Not String.IsNullOrWhiteSpace(txtnrRequisicao.Text) Then

                'Verifica se a Requisição já foi cadastrada.
                locSQL.Clear()
                locSQL.AppendLine("SELECT inAplicacao")
                locSQL.AppendLine("     , cdLocalReduzido")
                locSQL.AppendLine("     , dtRequisicao")
                locSQL.AppendLine("  FROM Requisicao")
                locSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False))
                locSQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.ctdTexto, False))

                If Not supCreateRecordset(locSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxMovimento) Then
                    supVoltaCampo(txtnrRequisicao)
                    Exit Function
                End If

                ' The Finally blocks also run on each Exit Function below, so snpxMovimento and
                ' snpxRef are closed on every failure path.
                Try
                    If snpxMovimento.EOF Then
                        supSMsgBox("Requisição não cadastrada.", vbExclamation)
                        supVoltaCampo(txtnrRequisicao)
                        Exit Function
                    End If

                    Select Case snpxMovimento("inAplicacao").Value
                        Case "I"
                            supSMsgBox("Esta requisição é de aplicação imediata e não pode ser usada para o pedido.", vbExclamation)
                            supVoltaCampo(txtnrRequisicao)
                            Exit Function
                        Case "B"
                            supSMsgBox("Esta requisição é de Bens Patrimoniais e não pode ser usada para o pedido.", vbExclamation)
                            supVoltaCampo(txtnrRequisicao)
                            Exit Function
                        Case "O"
                            supSMsgBox("Esta requisição é de Obras e Serviços e não pode ser usada para o pedido.", vbExclamation)
                            supVoltaCampo(txtnrRequisicao)
                            Exit Function
                    End Select
                    ' Verifica se o usuário tem permissão de acesso ao orgão da requisição
                    If Not funUsuarioXOrgaoVerificaPermissao(snpxMovimento("cdLocalReduzido").Value, Year(mskdtEmissao.FormattedText)) Then
                        supSMsgBox("Usuário " & funRetornoDescricao(glbCdUsuario, "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para acesso a esta requisição.", vbExclamation)
                        supVoltaCampo(txtnrRequisicao)
                        Exit Function
                    End If
                    'verifica se esta requisição não esta vinculada a outro pedido
                    locSQL.Clear()
                    locSQL.AppendLine("SELECT nrPedido")
                    locSQL.AppendLine("  FROM ItemPedido")
                    locSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False))
                    locSQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.ctdTexto, False))

                    If Not supCreateRecordset(locSQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, snpxRef) Then
                        supVoltaCampo(txtnrRequisicao)
                        Exit Function
                    End If
                    Try
                        If Not snpxRef.EOF Then
                            ' A link to this same order is accepted, so a requisition already in
                            ' the current order can be entered again.
                            If snpxRef("nrPedido").Value <> txtnrPedido.Text Then
                                supSMsgBox("Esta requisição já esta contida no Pedido No. " & snpxRef("nrPedido").Value & ".", vbExclamation)
                                supVoltaCampo(txtnrRequisicao)
                                Exit Function
                            End If
                            'Atenção! Caso se delete esta requisição do pedido, a requisição anterior será
                            ' puxada, que não necessáriamente estaria prevista no pedido porque pode ter 
                            ' sido atendida parcialmente.
                        End If
                    Finally
                        snpxRef.Close()
                    End Try

                    'Verifica se a requisição já foi atendida no todo.
                    locSQL.Clear()
                    ' Returns one row per material and organ of the requisition's cdOperacao 1
                    ' movements. qtdeRequisitada is the remaining quantity, requested minus
                    ' supplied, and PartialAtendida is 1 when anything was supplied: 10 requested
                    ' and 4 supplied give 6 remaining and flag 1.
                    locSQL.AppendLine("SELECT mext.cdMaterial")
                    locSQL.AppendLine("     , mext.cdOrgaoReduzido")
                    locSQL.AppendLine("     , SUM(mext.qtdeRequisitada) - SUM(mext.qtdeFornecida) AS qtdeRequisitada")
                    locSQL.AppendLine("     , CASE WHEN SUM(MEXT.QTDEFORNECIDA) > 0 THEN")
                    locSQL.AppendLine("         1")
                    locSQL.AppendLine("       ELSE")
                    locSQL.AppendLine("         0")
                    locSQL.AppendLine("       END as PartialAtendida")
                    locSQL.AppendLine("  FROM Movimento mext")
                    locSQL.AppendLine(" WHERE mext.cdAlmoxarifado = {0}", fugAjustaCampoSQL(mskcdAlmoxarifado.Text, enuContainerDataType.ctdNumerica, False))
                    locSQL.AppendLine("   AND mext.cdOperacao = 1")
                    locSQL.AppendLine("   AND mext.nrDocumento = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.ctdTexto, False))
                    locSQL.AppendLine(" GROUP BY mext.cdMaterial")
                    locSQL.AppendLine("        , mext.cdOrgaoReduzido")
                    locSQL.AppendLine("        , mext.cdOperacao")
                    locSQL.AppendLine("        , mext.nrDocumento")

                    If Not supCreateRecordset(locSQL.ToString, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.snpSomenteLeitura, glbPlataforma, parRecordSetMovimento) Then
                        supVoltaCampo(txtnrRequisicao)
                        Exit Function
                    End If
                    Try
                        If parRecordSetMovimento.EOF Then
                            supSMsgBox("Requisição já foi atendida no todo." & Chr(13) & "Não pode ser usada para pedido de compra.", vbExclamation)
                            txtnrRequisicao.Clear()
                            supVoltaCampo(txtnrRequisicao)
                            Exit Function
                        End If
                        ' Only the first grouped row is checked for a zero remainder here;
                        ' txtnrRequisicao_Leave later skips every row whose remainder is not
                        ' positive.
                        If parRecordSetMovimento("qtdeRequisitada").Value = 0 Then
                            supSMsgBox("Requisição já foi atendida no todo." & Chr(13) & "Não pode ser usada para pedido de compra.", vbExclamation)
                            txtnrRequisicao.Clear()
                            supVoltaCampo(txtnrRequisicao)
                            Exit Function
                        End If
                        'Confere a data da requisição com a data do pedido
                        If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, snpxMovimento("dtRequisicao").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                            supSMsgBox("Data de Emissão não pode ser menor que a data da Requisicao.", vbExclamation)
                            mskdtEmissao.Enabled() = True
                            supVoltaCampo(mskdtEmissao)
                            Exit Function
                        End If
                    Finally
                        If Not parSaidaCampo Then
                            parRecordSetMovimento.Close()
                        End If
                    End Try
                Finally
                    snpxMovimento.Close()
                End Try
            End If
            ValidaNrRequisicao = True

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Handles leaving the requisition field. A blank number with no items switches to manual
    ''' entry, and a blank number with items moves on to the deadline. Otherwise it validates the
    ''' requisition, keeping the movement recordset open, and warns about partial supply. Unless the
    ''' requisition is already in the grid, it adds one item per material and organ with a positive
    ''' remainder. It then locks manual entry and clears the field for the next requisition.
    ''' </summary>
    Sub txtnrRequisicao_Leave()

        Dim snpxMovimento As DAORecordset

        Try
            If Not supValidaCampo(txtnrRequisicao) Then Exit Sub

            If Not supValidaData(mskdtEmissao, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then Exit Sub

            If Trim(txtnrRequisicao.Text) = "" And VB6ArrayMethods.UBound6(locMaterial, 1) = 0 Then
                txtnrRequisicao.Enabled() = False
                mskcdMaterial.Enabled() = True
                mskcdLocalReduzido.Enabled() = True
                txtqtdePedida.Enabled() = True
                mskcdLocalReduzido.Enabled() = True
                supVoltaCampo(txtDsPrazo)
                Exit Sub
            End If
            If Trim(txtnrRequisicao.Text) = "" And VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                supVoltaCampo(txtDsPrazo)
                Exit Sub
            End If
            'Efeito Cascata.
            If Not ValidaNrRequisicao(True, snpxMovimento) Then
                ' With parSaidaCampo True the recordset can still be open after a failed
                ' validation, so it is closed here when assigned.
                If Not snpxMovimento Is Nothing Then snpxMovimento.Close()
                Exit Sub
            End If

            ' The first pass only looks for a row with PartialAtendida 1, and the cursor is
            ' rewound afterwards for the copy.
            snpxMovimento.MoveFirst()
            Dim isPartial As Boolean = False
            'check if we have partial delivery for this requisicao
            Do Until snpxMovimento.EOF
                If snpxMovimento!PartialAtendida.Value = 1 Then
                    isPartial = True
                    Exit Do
                End If
                snpxMovimento.MoveNext()
            Loop
            snpxMovimento.MoveFirst()
            'Display a warning
            If isPartial Then
                supSMsgBox("Requisição tem itens parcialmente atendidos, por isso nem todos os itens estão disponíveis para gerar o seu pedido.", vbExclamation)
            End If
            ' verifica se materiais da requisição poderemetro já estão no array
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                ' A requisition already present is not added twice; the code jumps straight to
                ' locking the fields.
                If locMaterial(locIndice).nrDocumento = txtnrRequisicao.Text Then
                    snpxMovimento.Close()
                    GoTo Bloqueia
                End If
            Next

            snpxMovimento.MoveFirst()
            Do While Not snpxMovimento.EOF
                ' Example: rows for X with 5 remaining and Y with 0 add only X, with quantity 5;
                ' the organ goes to both cdLocalReduzido and cdFornecedorOrgao.
                If snpxMovimento("qtdeRequisitada").Value > 0 Then
                    'Atualizando variáveis de material (controle).
                    VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).nrDocumento = txtnrRequisicao.Text
                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdMaterial = snpxMovimento("cdMaterial").Value
                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdLocalReduzido = snpxMovimento("cdOrgaoReduzido").Value
                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).nmMaterial = funProcuraDsProduto(snpxMovimento("cdMaterial").Value, 1)
                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).NmUnidade = funProcuraDsUnidadeMaterial(snpxMovimento("cdMaterial").Value)
                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).qtdePedida = snpxMovimento("qtdeRequisitada").Value
                    locMaterial(VB6ArrayMethods.UBound6(locMaterial, 1)).cdFornecedorOrgao = snpxMovimento("cdOrgaoReduzido").Value
                End If
                snpxMovimento.MoveNext()
            Loop
            snpxMovimento.Close()

            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)

' Reached after adding or finding the requisition; manual entry stays locked, and focus returns to
' the empty requisition field for another number.
Bloqueia:
            ' para não digitar material
            mskcdMaterial.Enabled() = False
            mskcdLocalReduzido.Enabled() = False
            txtqtdePedida.Enabled() = False
            mskcdLocalReduzido.Enabled() = False

            txtnrRequisicao.Clear()

            mskcdLocalReduzido.Clear()
            mskcdMaterial.Clear()
            txtqtdePedida.Clear()
            lblDsUnidade.Caption = ""
            lbldaMaterial.Caption = ""

            supVoltaCampo(txtnrRequisicao)

        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Removes the numeric formatting so the quantity can be edited as a plain number.
    ''' </summary>
    Sub txtqtdePedida_Enter()
        Try
            supTiraFormatoNumerico(txtqtdePedida)
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Adds or updates a manual item when the quantity field is left, and does nothing while a
    ''' requisition number is typed. After the quantity, material and organ checks, an item with the
    ''' same blank requisition, material and organ gets its name, unit and quantity replaced.
    ''' Otherwise a new item is appended with the class found by ValidaCdMaterial.
    ''' </summary>
    Sub txtqtdePedida_Leave()

        Try
            If Trim(txtnrRequisicao.Text) <> "" Then
                Exit Sub
            End If

            If Not supValidaCampo(txtqtdePedida) Then Exit Sub
            If Not supNumericoPreenchido(txtqtdePedida, False) Then Exit Sub

            If Not ValidaCdMaterial() Then Exit Sub

            If Not supNumericoPreenchido(mskcdLocalReduzido, False) Then Exit Sub

            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If Trim(locMaterial(locIndice).nrDocumento) = Trim(txtnrRequisicao.Text) AndAlso locMaterial(locIndice).cdMaterial = mskcdMaterial.Text AndAlso locMaterial(locIndice).cdLocalReduzido = CDbl(mskcdLocalReduzido.Text) Then
                    locMaterial(locIndice).nmMaterial = funProcuraDsProduto(mskcdMaterial.Text, 1)
                    locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(mskcdMaterial.Text)
                    locMaterial(locIndice).qtdePedida = txtqtdePedida.Text
                    locMaterial(locIndice).cdLocalReduzido = Val(mskcdLocalReduzido.Text)
                    GoTo Resto
                End If
            Next locIndice

            ' When the loop finds no match, locIndice ends one past the old bound, which is the
            ' new slot. With 2 items the loop ends at 3, the array grows to bound 3 and slot 3 is
            ' filled; with no items it is slot 1.
            VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

            locMaterial(locIndice).nrDocumento = txtnrRequisicao.Text
            locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(mskcdMaterial.Text, 1)
            locMaterial(locIndice).NmUnidade = funProcuraDsUnidadeMaterial(mskcdMaterial.Text)
            locMaterial(locIndice).qtdePedida = txtqtdePedida.Text
            locMaterial(locIndice).cdLocalReduzido = Val(mskcdLocalReduzido.Text)
            locMaterial(locIndice).cdClassificacao = CStr(locClasse)
Resto:
            'Imprimindo as informações no grid.
            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)

            'Limpando os controles para uma nova digitacao.
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            lblDsUnidade.Caption = ""
            txtqtdePedida.Clear()
            ' Grava becomes available as soon as one manual item exists, and focus returns to the
            ' organ field for the next item.
            sbbButtonBar.Buttons("Grava").Enabled() = True
            If Trim(txtnrRequisicao.Text) = "" Then
                supVoltaCampo(mskcdLocalReduzido)
            Else
                supVoltaCampo(txtnrRequisicao)
            End If
        Catch Ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try
    End Sub

End Class
