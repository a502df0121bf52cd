' Builds and prints a report of purchase orders (Pedido), each followed by its items, for the
' product type, classification or product, date range and fulfilment status chosen on the form.
' sbbButtonBar_Imprime validates the inputs and builds one SQL query that returns one row per
' order. subMontaRelatorioPedido prints each order row and calls subMontaRelatorioItens, which
' runs a second query for that order's items. The item query reads the form controls and
' locCdClassificacao again, so the form must keep the values used by Imprime until printing ends.
' Imprime calls sbbButtonBar_Limpa only after the report is finalized. The Leave handlers fill the
' module fields (classification code and parsed dates) that both queries rely on.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports VisualBasic6_Support

Public Class clrRelatorioPedidoMaterial
    Inherits SUControlador

    ''' <summary>
    ''' References to the form's controls. The three chkTipoProduto boxes select material (0), bens
    ''' patrimoniais (1) and obras e servicos (2). Checkbox Value is compared with 1 for checked and
    ''' 0 for unchecked throughout.
    ''' </summary>
    Public Property mskcdClasseReduzido As ISUMask
    Public Property mskcdProduto As ISUMask
    Public Property mskdtInicial As ISUMask
    Public Property mskdtFinal As ISUMask
    Public Property chkAtendida As ISUCheckBox
    Public Property chkPendente As ISUCheckBox
    Public Property chkTipoProduto0 As ISUCheckBox
    Public Property chkTipoProduto1 As ISUCheckBox
    Public Property chkTipoProduto2 As ISUCheckBox
    Public Property sbbButtonBar As ISUButtonBar
    Public Property lbldsClassificacao As ISULabel
    Public Property lbldaProduto As ISULabel

    ''' <summary>
    ''' Report header passed to supInicializaRelatorio; it is built once in Form_Load from the
    ''' client name.
    ''' </summary>
    Private locCabecalho As String = ""
    ''' <summary>
    ''' Both date fields are written only by supValidaData. Imprime formats them month-first for the
    ''' #date# literals in the order query.
    ''' </summary>
    Private locdtInicial As String = ""
    Private locdtFinal As String = ""
    ''' <summary>
    ''' Full classification code taken from a lookup result flagged "S". When it is non-empty, both
    ''' queries match classifications by prefix with LIKE instead of by exact reduced class. It is
    ''' cleared by subInicializaCampos.
    ''' </summary>
    Private locCdClassificacao As String = ""

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Counts the checked type boxes. With two or more checked, a single lookup table or
    ''' classification join cannot apply, so the class and product codes are disabled. For example,
    ''' material plus bens gives a count of 2 and disables both fields. Only Enabled changes; text
    ''' already typed stays in the masks.
    ''' </summary>
    Private Sub chkTipoProdutoClick()
        Try
            Dim inControla As Short

            inControla = 0

            If chkTipoProduto0.Value = 1 Then
                inControla = inControla + 1
            End If

            If chkTipoProduto1.Value = 1 Then
                inControla = inControla + 1
            End If

            If chkTipoProduto2.Value = 1 Then
                inControla = inControla + 1
            End If

            If inControla > 1 Then
                mskcdClasseReduzido.Enabled = False
                mskcdProduto.Enabled = False
            Else
                mskcdClasseReduzido.Enabled = True
                mskcdProduto.Enabled = True
            End If

        Catch ex As Exception
            ' Every handler here follows this pattern: the error is shown through supSMsgBox with
            ' the text from supRetornaErroTraduzido and is then swallowed, so the caller continues
            ' normally.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the class lookup for the first checked type, in the order 0, 1, 2. The lookup code
    ''' passed depends on that type.
    ''' </summary>
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try
            If chkTipoProduto0.Value = 1 Then
                ' Classificacao de materiais
                Call funConsultaTabela(6, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                'classe de bens patrimoniais
                Call funConsultaTabela(39, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                'classe obras e servicos
                Call funConsultaTabela(40, "", False)
            End If

            ' A non-empty selection is copied into the mask. The TAB keystroke then moves focus
            ' away, which runs mskcdClasseReduzido_Leave on the chosen value.
            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the class button, with the product lookup codes for each type. The TAB
    ''' keystroke moves focus on to mskcdProduto_Leave.
    ''' </summary>
    Public Sub mskcdProduto_ButtonClick()
        Try
            If chkTipoProduto0.Value = 1 Then
                ' Material
                Call funConsultaTabela(12, "", False)
            ElseIf chkTipoProduto1.Value = 1 Then
                'bens patrimoniais
                Call funConsultaTabela(41, "", False)
            ElseIf chkTipoProduto2.Value = 1 Then
                ' obras e servicos
                Call funConsultaTabela(42, "", False)
            End If

            If glbItemSelect <> "" Then
                mskcdProduto.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the inputs, builds the order query, and prints through subMontaRelatorioPedido
    ''' between supInicializaRelatorio and supFinalizaRelatorio. It then resets the form.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim snpRelatorio As DAORecordset
        Dim stSQL As String
        Dim strTipoRel As String

        Try
            ' With no type checked, material is forced. This keeps the classification join and the
            ' inAplicacao filter below from having no type to work on.
            If chkTipoProduto0.Value = 0 And chkTipoProduto1.Value = 0 And chkTipoProduto2.Value = 0 Then
                chkTipoProduto0.Value = 1
                chkTipoProduto1.Value = 0
                chkTipoProduto2.Value = 0
            End If

            ' The dates are validated again here so locdtInicial and locdtFinal match the current
            ' mask text even if a Leave event did not run. A failure stops printing silently from
            ' this method.
            If Not supValidaData(mskdtInicial, locdtInicial) Then Exit Sub
            If Not supValidaData(mskdtFinal, locdtFinal) Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The report is by class when a full classification code was resolved or a reduced
            ' class was typed; otherwise it is by material.
            If locCdClassificacao <> "" Or mskcdClasseReduzido.Text <> "" Then
                strTipoRel = "CLASSE"
            Else
                strTipoRel = "MATERIAL"
            End If

            ' Joins each order with its items and their products, giving one row per item. The
            ' GROUP BY added at the end collapses these to one row per order.
            glbSQL = "SELECT Pedido.inAplicacao, Pedido.cdAlmoxarifado, Pedido.nrPedido, " & _
                    "Pedido.dtPedido, Pedido.nrProcesso, Pedido.dtAnoProcesso, " & _
                    "Pedido.cdTipoProcesso " & _
                    "FROM ((Pedido INNER JOIN ItemPedido ON " & _
                    "(Pedido.nrPedido = ItemPedido.nrPedido AND " & _
                    "Pedido.cdALmoxarifado = ItemPedido.cdAlmoxarifado)) INNER JOIN " & _
                    "Produto ON ItemPedido.cdMaterial = " & _
                    "Produto.cdMaterial)"

            ' Only the first checked type decides which classification table is joined. Choosing a
            ' class or product locks the type boxes, so one type is normally checked in this
            ' branch.
            If strTipoRel = "CLASSE" Then
                If chkTipoProduto0.Value = 1 Then
                    'Materiais
                    glbSQL = glbSQL & " INNER JOIN Classificacao ON Classificacao.cdClasseReduzido = " & _
                            " Produto.cdClasseReduzido"
                    ' A prefix match: the code passed through supTiraMascara, with double quotes
                    ' doubled so it stays inside the quoted literal, and followed by the *
                    ' wildcard. Every classification starting with that code matches.
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " WHERE Classificacao.cdClassificacao LIKE """ & _
                                Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        If mskcdClasseReduzido.Text Then
                            glbSQL = glbSQL & " WHERE Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                        End If
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    'Bens
                    glbSQL = glbSQL & " INNER JOIN Classificacao_Bens ON Classificacao_Bens.cdClasseReduzido = " & _
                            " Produto.cdClasseReduzido"
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " WHERE Classificacao_Bens.cdClassificacao LIKE """ & _
                                Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        If mskcdClasseReduzido.Text Then
                            glbSQL = glbSQL & " WHERE Classificacao_Bens.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                        End If
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then
                    'Obrase servicos
                    glbSQL = glbSQL & " INNER JOIN Classificacao_Obras ON Classificacao_Obras.cdClasseReduzido = " & _
                            " Produto.cdClasseReduzido"
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " WHERE Classificacao_Obras.cdClassificacao LIKE """ & _
                                Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        If mskcdClasseReduzido.Text Then
                            glbSQL = glbSQL & " WHERE Classificacao_Obras.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                        End If
                    End If
                End If
            Else 'Valida o Produto
                ' With a product, only that material is kept. Otherwise cdMaterial <> 0 still
                ' opens a WHERE clause, so the later clauses can start with AND.
                If mskcdProduto.Text <> "" Then
                    glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial = " & CLng(mskcdProduto.Text)
                Else
                    glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial <> 0"
                End If
            End If

            ' Keeps orders from storerooms that PermissaoAlmoxarifado grants to glbCdUsuario, plus
            ' storeroom 0.
            glbSQL = glbSQL & " AND (Pedido.cdAlmoxarifado IN " & _
                    " (SELECT PermissaoAlmoxarifado.cdAlmoxarifado FROM PermissaoAlmoxarifado " & _
                    " WHERE cdUsuario = " & (glbCdUsuario) & ")" & _
                    " OR Pedido.cdAlmoxarifado = 0)"

            'corrige para verificar as datas
            'esta comparando apenas o campo data de pedido e nao a hora
            If mskdtInicial.Text <> "" Then
                ' The month-first format inside # delimiters is needed for the literal to read
                ' correctly whatever order locdtInicial was entered in.
                glbSQL = glbSQL & " AND Pedido.dtPedido >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "# "
            End If
            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Pedido.dtPedido <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "# "
            End If

            ' Builds "AND (a OR b)" from the status boxes. With both checked, every item passes;
            ' with neither checked, no status filter is added at all. Only Atendida checked gives
            ' " AND ( ItemPedido.qtdePedida = ItemPedido.qtdeRecebida )". An order is listed if
            ' any of its items matches.
            stSQL = ""
            If chkAtendida.Value = 1 Then
                '3 - Todos os materiais
                '   Materiais que estao em pedidos abertos e foram atendidos
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & " ItemPedido.qtdePedida = ItemPedido.qtdeRecebida "
            End If
            If chkPendente.Value = 1 Then
                '3 - Todos os materiais
                '   Materiais que estao em pedidos abertos e que estao pendentes
                If stSQL = "" Then
                    stSQL = stSQL & " AND ( "
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & " ItemPedido.qtdePedida <> ItemPedido.qtdeRecebida "
            End If

            If stSQL <> "" Then
                stSQL = stSQL & ")"
            End If

            glbSQL = glbSQL & stSQL


            ' The type filter on Pedido.inAplicacao maps box 0 to 'C', box 1 to 'B' and box 2 to
            ' 'O', the same letters subMontaRelatorioPedido labels. It is held in stSQL and
            ' appended only after the user-organ fragment.
            stSQL = ""
            If chkTipoProduto0.Value = 1 Then
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & " Pedido.inAplicacao = 'C' "
            End If

            If chkTipoProduto1.Value = 1 Then
                If stSQL = "" Then
                    stSQL = stSQL & " AND ( "
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & " Pedido.inAplicacao = 'B' "
            End If

            If chkTipoProduto2.Value = 1 Then
                If stSQL = "" Then
                    stSQL = stSQL & " AND ( "
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & " Pedido.inAplicacao = 'O' "
            End If

            If stSQL <> "" Then
                stSQL = stSQL & ")"
            End If

            ' When user-organ control is on and the user lacks the full-report right, the fragment
            ' from funUsuarioXOrgaoSQLPedidoCompra is appended. It must go here, inside the WHERE
            ' and before the GROUP BY.
            If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInRelatorioTotal(-1) Then
                glbSQL = glbSQL & funUsuarioXOrgaoSQLPedidoCompra()
            End If

            ' The GROUP BY lists every selected column, so each order appears once however many
            ' items matched.
            glbSQL = glbSQL & stSQL & " GROUP BY Pedido.inAplicacao, Pedido.cdAlmoxarifado, " & _
                    "Pedido.nrPedido, Pedido.dtPedido, " & _
                    "Pedido.nrProcesso, Pedido.dtAnoProcesso, Pedido.cdTipoProcesso"

            ' Orders are sorted by storeroom, then application, then order number, which is the
            ' order the printed blocks follow.
            glbSQL = glbSQL & " ORDER BY Pedido.cdAlmoxarifado, Pedido.inAplicacao, Pedido.nrPedido"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpRelatorio) Then Exit Sub

            ' On an empty result, the message is shown, the recordset is closed, the cursor is
            ' restored and supLimpaForm clears the form before leaving.
            If snpRelatorio.EOF Then
                Call supSMsgBox("Não existem Pedidos para a seleção!", vbExclamation)
                snpRelatorio.Close()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call supLimpaForm(Me.Form)
                Exit Sub
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            'INICIALIZA RELATÓRIO
            If Not supInicializaRelatorio(25, locCabecalho, Nothing) Then
                snpRelatorio.Close()
                Exit Sub
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            ' subMontaRelatorioPedido closes snpRelatorio and resets the cursor itself. The form
            ' is reset only after finalizing, so the item queries can still read the filters.
            Call subMontaRelatorioPedido(snpRelatorio)

            Call supFinalizaRelatorio(Nothing)

            Call sbbButtonBar_Limpa()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Restores the default filters and puts focus on the first type box.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            Call subInicializaCampos()
            Call supVoltaCampo(chkTipoProduto0)

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form, applies button permissions and sets the default filters. The header is
    ''' the client name wrapped in "&lt;@" and "@&gt;".
    ''' </summary>
    Public Sub Form_Load()
        Try
            Call supTornaLabelTransparente(Me.Form)
            Call supCentralizaForm(Me.Form)
            Call supAtribuiPermissaoBotoes(Me.Form)

            Call subInicializaCampos()

            locCabecalho = "<@" & glbGenericas.NomeCliente & "@>"

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the reduced class and looks it up in the table for the first checked type. An
    ''' empty result means the class is not registered, and focus returns to the field.
    ''' </summary>
    Public Sub mskcdClasseReduzido_Leave()
        Dim stInfo As String = ""

        Try
            If Not supValidaCampo(mskcdClasseReduzido) Then Exit Sub

            If mskcdClasseReduzido.Text = "" Then Exit Sub

            ' The previous description is cleared before the new lookup so a failed lookup does
            ' not leave it on screen.
            lbldsClassificacao.Caption = ""

            If mskcdClasseReduzido.Text <> "" Then
                If chkTipoProduto0.Value = 1 Then
                    ' Classificacao de materiais
                    stInfo = funProcuraClassificacao_CM(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto1.Value = 1 Then
                    'classe de bens patrimoniais
                    stInfo = funProcuraClassificacaoBens(CInt(mskcdClasseReduzido.Text))
                ElseIf chkTipoProduto2.Value = 1 Then
                    'classe obras e servicos
                    stInfo = funProcuraClassificacaoObras(CInt(mskcdClasseReduzido.Text))
                End If

                ' The lookup text is a flag character, a code running up to the first space, and
                ' then the description. With "S12.03 Tools", InStr gives 7, Mid(2, 5) gives
                ' "12.03" and Right(12 - 7) gives "Tools".
                If stInfo = "" Then
                    Call supSMsgBox("Classificação não cadastrada!", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskcdClasseReduzido)
                    Exit Sub
                ElseIf Left(stInfo, 1) = "S" Then
                    locCdClassificacao = Mid(stInfo, 2, InStr(stInfo, " ") - 2)
                    lbldsClassificacao.Caption = Right(stInfo, VB6Methods.Len6(stInfo) - InStr(stInfo, " "))
                Else
                    ' Without the "S" flag, only the description is shown and the code is cleared.
                    ' The queries then match the exact reduced class.
                    locCdClassificacao = ""

                    lbldsClassificacao.Caption = Right(stInfo, VB6Methods.Len6(stInfo) - InStr(stInfo, " "))
                End If
            End If

            ' After a valid class, the type boxes and both code fields are locked so the type used
            ' in the lookup stays the type used in the queries. Only subInicializaCampos enables
            ' them again.
            mskcdProduto.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the product against the first checked type. It is rejected when no description is
    ''' found or when funProcuraTpMaterial returns a different type.
    ''' </summary>
    Public Sub mskcdProduto_Leave()
        Dim inTpMaterial As Short

        Try
            If Not supValidaCampo(mskcdProduto) Then Exit Sub
            If mskcdProduto.Text = "" Then Exit Sub

            ' The numbers 1, 2 and 3 are the same Produto.tpMaterial values that
            ' subMontaRelatorioItens filters on. With no box checked, inTpMaterial stays 0.
            If chkTipoProduto0.Value = 1 Then
                inTpMaterial = 1
            ElseIf chkTipoProduto1.Value = 1 Then
                inTpMaterial = 2
            ElseIf chkTipoProduto2.Value = 1 Then
                inTpMaterial = 3
            End If

            lbldaProduto.Caption = funProcuraDaProduto(CInt(mskcdProduto.Text), inTpMaterial, 0)

            If lbldaProduto.Caption = "" Then
                Call supSMsgBox("Produto não cadastrado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            ElseIf funProcuraTpMaterial(mskcdProduto.Text) <> inTpMaterial Then
                Call supSMsgBox("Produto não é do tipo selecionado.", vbExclamation)
                Call supVoltaCampo(mskcdProduto)
                Exit Sub
            End If

            ' As with the class, a valid product locks the type boxes and both code fields until
            ' the next reset.
            mskcdProduto.Enabled = False
            mskcdClasseReduzido.Enabled = False
            chkTipoProduto0.Enabled = False
            chkTipoProduto1.Enabled = False
            chkTipoProduto2.Enabled = False

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Parses the final date into locdtFinal as soon as the field passes supValidaCampo. Its result
    ''' is ignored here because Imprime validates again.
    ''' </summary>
    Public Sub mskdtFinal_Leave()

        Try
            If supValidaCampo(mskdtFinal) Then
                Call supValidaData(mskdtFinal, locdtFinal)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Parses the initial date into locdtInicial, as mskdtFinal_Leave does for the final date.
    ''' </summary>
    Public Sub mskdtInicial_Leave()

        Try
            If supValidaCampo(mskdtInicial) Then
                Call supValidaData(mskdtInicial, locdtInicial)
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the code fields, the classification and the labels, checks both status boxes and the
    ''' material type, and enables every input.
    ''' </summary>
    Private Sub subInicializaCampos()

        Try
            mskcdProduto.Clear()
            lbldaProduto.Caption = ""
            mskcdClasseReduzido.Clear()
            locCdClassificacao = ""
            lbldsClassificacao.Caption = ""

            chkAtendida.Value = 1
            chkPendente.Value = 1
            chkTipoProduto0.Value = 1
            chkTipoProduto1.Value = 0
            chkTipoProduto2.Value = 0

            sbbButtonBar.Buttons("Imprime").Enabled = True

            mskcdProduto.Enabled = True
            mskcdClasseReduzido.Enabled = True

            mskdtInicial.Enabled = True
            mskdtFinal.Enabled = True

            chkAtendida.Enabled = True
            chkPendente.Enabled = True
            chkTipoProduto0.Enabled = True
            chkTipoProduto1.Enabled = True
            chkTipoProduto2.Enabled = True

            ' The date masks are not cleared, so dates entered earlier survive a reset. Only empty
            ' fields get the defaults.
            If mskdtInicial.Text = "" Then
                mskdtInicial.Text = "01/" & VB6Methods.Format6(Now, "mm/yyyy", 0, 0)
            End If

            ' The first day of the next month minus one day is the last day of the initial month,
            ' whether it has 28, 30 or 31 days.
            If mskdtFinal.Text = "" Then
                mskdtFinal.Text = VB6VariantMethods.DateAdd6("d", -1, VB6VariantMethods.DateAdd6("m", 1,
                                         mskdtInicial.FormattedText))
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the items of one order. It repeats the class, product, status and type filters by
    ''' reading the form controls at call time.
    ''' </summary>
    Private Sub subMontaRelatorioItens(ByVal parcdAlmoxarifado As Short, ByVal parnrPedido As String)

        Dim snpItemPedido As DAORecordset
        Dim strTipoRel As String
        Dim stSQL As String
        Dim stLin As String, stLin1 As String, stLin2 As String
        Dim stNRREQ As New VB6FixedString(15)
        Dim stNomeMaterial As New VB6FixedString(37)
        Dim stUnid As New VB6FixedString(4)
        Dim stQte As String
        Dim stQtr As String
        Dim stDaco As New VB6FixedString(10)

        Try
            stLin1 = "  ALMOXARIFADO\TIPO PRODUTO               PEDIDO            DATA PEDIDO   PROCESSO   ANO   TIPO PROCESSO"
            stLin2 = "        MATERIAL                                   REQUISIÇÃO           UNID         QTDE.PEDIDA       QTDE.RECEBIDA      DATA COMPRA"

            '####################################################
            'Montando a consulta de Itens de Pedido


            If mskcdClasseReduzido.Text <> "" Then
                'Relatorio por Classe
                strTipoRel = "CLASSE"
            Else
                'Relatorio por Material
                strTipoRel = "MATERIAL"
            End If


            ' Uses comma joins with the join conditions in the WHERE, so each branch opens the
            ' WHERE that the later AND clauses extend.
            glbSQL = "SELECT ItemPedido.*, Produto.tpMaterial"

            If strTipoRel = "CLASSE" Then
                If chkTipoProduto0.Value = 1 Then
                    glbSQL = glbSQL & " FROM ItemPedido, Produto, Classificacao"
                    glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = Produto.cdClasseReduzido "
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = glbSQL & " FROM ItemPedido, Produto, Classificacao_Bens"
                    glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = Produto.cdClasseReduzido "
                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = glbSQL & " FROM ItemPedido, Produto, Classificacao_Obras"
                    glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = Produto.cdClasseReduzido "
                Else
                    glbSQL = glbSQL & " FROM ItemPedido, Produto"
                    glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial = Produto.cdMaterial"
                End If
            Else
                'Relatorio por Material
                glbSQL = glbSQL & " FROM ItemPedido, Produto"
                glbSQL = glbSQL & " WHERE ItemPedido.cdMaterial = Produto.cdMaterial"
            End If

            ' Restricts the rows to this order's storeroom and number, with the same storeroom
            ' permission check as the order query. The order number is quoted as a string with its
            ' double quotes doubled.
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & (parcdAlmoxarifado)
            glbSQL = glbSQL & " AND (ItemPedido.cdAlmoxarifado IN "
            glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
            glbSQL = glbSQL & " WHERE cdUsuario = " & (glbCdUsuario) & ")"
            glbSQL = glbSQL & " OR cdAlmoxarifado = 0) "
            glbSQL = glbSQL & " AND nrPedido = """ & Replace(parnrPedido, """", """""") & """"

            ' The classification filter mirrors Imprime: a prefix LIKE on the full code when one
            ' was resolved, otherwise an exact CLng match on the reduced class.
            If strTipoRel = "CLASSE" Then
                If chkTipoProduto0.Value = 1 Then
                    'classificacao de materiais
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE """ & _
                                Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then
                    'classe de bens patrimoniais
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE """ & _
                                Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then
                    'classe obras e servicos
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE """ & _
                                Replace(supTiraMascara(locCdClassificacao, glbErro), """", """""") & "*"""
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & _
                            CLng(mskcdClasseReduzido.Text)
                    End If
                End If
            Else
                ' In material mode without a product, no material filter is added and every item
                ' of the order is eligible.
                If mskcdProduto.Text <> "" Then
                    glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdProduto.Text)
                End If
            End If

            ' Same status rule as the order query. With neither box checked, no condition is
            ' added.
            stSQL = ""
            If chkAtendida.Value = 1 Then
                '3 - Todos os materiais
                '   Materiais que estao em pedidos abertos e foram atendidos
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & "qtdePedida = qtdeRecebida"
            End If
            If chkPendente.Value = 1 Then
                '3 - Todos os materiais
                '   Materiais que estao em pedidos abertos e que estao pendentes
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & "qtdePedida <> qtdeRecebida"
            End If
            If stSQL <> "" Then
                stSQL = stSQL & ")"
            End If

            glbSQL = glbSQL & stSQL

            ' Items are filtered by Produto.tpMaterial 1, 2 or 3 here. The order query filters
            ' Pedido.inAplicacao instead.
            stSQL = ""
            If chkTipoProduto0.Value = 1 Then
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & "Produto.tpMaterial = 1"
            End If
            If chkTipoProduto1.Value = 1 Then
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & "Produto.tpMaterial = 2"
            End If
            If chkTipoProduto2.Value = 1 Then
                If stSQL = "" Then
                    stSQL = stSQL & " AND ("
                Else
                    stSQL = stSQL & " OR "
                End If
                stSQL = stSQL & "Produto.tpMaterial = 3"
            End If

            If stSQL <> "" Then
                stSQL = stSQL & ")"
            End If

            glbSQL = glbSQL & stSQL

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpItemPedido) Then Exit Sub

            ' An order with no matching items prints only its header line, which the caller has
            ' already printed.
            If snpItemPedido.EOF Then
                snpItemPedido.Close()
                Exit Sub
            End If
            Do While Not snpItemPedido.EOF

                ' Cancellation is checked once per item, so a cancelled report stops after the
                ' current line.
                If glbRelatorioCancelado Then
                    Exit Do
                End If

                ' VB6FixedString pads shorter values with spaces and cuts longer ones. This gives
                ' fixed widths: 15 for the requisition, 37 for code plus name, 4 for the unit and
                ' 10 for the purchase date.
                stNRREQ.Value = snpItemPedido("nrRequisicao").Value
                stNomeMaterial.Value = snpItemPedido("cdMaterial").Value & " - " & funProcuraDaProduto(CInt(snpItemPedido("cdMaterial").Value), CShort(snpItemPedido("tpMaterial").Value), 0)
                stUnid.Value = funProcuraSgUnidadeMedidaMaterial(CInt(snpItemPedido("cdMaterial").Value))

                stQte = VB6Methods.Format6(snpItemPedido("qtdePedida").Value, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                stQtr = VB6Methods.Format6(snpItemPedido("qtdeRecebida").Value, glbMascaraQtdeMaterial.Mascara(1), 0, 0)

                stDaco.Value = VB6Methods.Format6(snpItemPedido("dtCompra").Value, "dd/mm/yyyy", 0, 0)

                stLin = VB6Methods.String6(8, " ")
                stLin = stLin & stNomeMaterial.Value

                stLin = stLin & VB6Methods.String6(6, " ")
                stLin = stLin & stNRREQ.Value

                stLin = stLin & VB6Methods.String6(6, " ")
                stLin = stLin & stUnid.Value

                ' Quantities are right-aligned in 20-character columns. A formatted "12,50" (5
                ' characters) gets 15 leading spaces.
                stLin = stLin & VB6Methods.String6(20 - VB6Methods.Len6(stQte), " ")
                stLin = stLin & stQte

                stLin = stLin & VB6Methods.String6(20 - VB6Methods.Len6(stQtr), " ")
                stLin = stLin & stQtr

                stLin = stLin & VB6Methods.String6(6, " ")
                stLin = stLin & stDaco.Value

                stLin1 = "  ALMOXARIFADO\TIPO PRODUTO               PEDIDO            DATA PEDIDO   PROCESSO   ANO   TIPO PROCESSO"
                stLin2 = "        MATERIAL                                   REQUISIÇÃO           UNID         QTDE.PEDIDA       QTDE.RECEBIDA      DATA COMPRA"

                ' When the printing layer reports a page break through glbSaltouPagina, both
                ' heading lines and a blank line are reprinted before the item line.
                If glbSaltouPagina Then
                    Call supImprimeLinha(stLin1, "<N>")
                    Call supImprimeLinha(stLin2, "<N>")
                    Call supImprimeLinha("", "")
                End If

                Call supImprimeLinha(stLin, "")

                snpItemPedido.MoveNext()
            Loop

            snpItemPedido.Close()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the order recordset from its first row. Each order line is followed by its items. The
    ''' recordset is closed, and the count is printed at the end.
    ''' </summary>
    Public Sub subMontaRelatorioPedido(ByVal snpParametro As DAORecordset)

        Dim stLin As String, stLin1 As String, stLin2 As String
        Dim stAlmoxarifado As New VB6FixedString(37)
        Dim stNRPED As New VB6FixedString(15)
        Dim stDatPed As New VB6FixedString(10)
        Dim stNrproc As New VB6FixedString(6)
        Dim stAnoProc As New VB6FixedString(2)
        Dim stTipoProc As New VB6FixedString(20)

        Try
            stLin1 = "  ALMOXARIFADO\TIPO PRODUTO               PEDIDO            DATA PEDIDO   PROCESSO   ANO   TIPO PROCESSO"
            stLin2 = "        MATERIAL                                   REQUISIÇÃO           UNID         QTDE.PEDIDA       QTDE.RECEBIDA      DATA COMPRA"

            Call snpParametro.MoveFirst()

            ' Counts the orders printed. After a cancellation, it holds only the orders printed
            ' before the stop.
            Dim j As Double = 0
            Do While Not snpParametro.EOF

                If glbRelatorioCancelado Then
                    Exit Do
                End If

                ' 'B' and 'O' print fixed labels. 'C' prints the storeroom code and its
                ' description from funProcuraDsAlmoxarifado.
                If snpParametro("inAplicacao").Value = "B" Then
                    stAlmoxarifado.Value = "Bens Patrimoniais"
                ElseIf snpParametro("inAplicacao").Value = "O" Then
                    stAlmoxarifado.Value = "Obras e Serviços"
                ElseIf snpParametro("inAplicacao").Value = "C" Then
                    stAlmoxarifado.Value = snpParametro("cdAlmoxarifado").Value & " - " & funProcuraDsAlmoxarifado(CShort(snpParametro("cdAlmoxarifado").Value))
                End If

                stNRPED.Value = snpParametro("nrPedido").Value
                stDatPed.Value = VB6Methods.Format6(snpParametro("dtPedido").Value, "dd/mm/yyyy", 0, 0)
                stNrproc.Value = snpParametro("nrProcesso").Value
                ' A null year becomes 0. The field holds two characters, so longer values are cut
                ' to their first two.
                stAnoProc.Value = If(IsNull(snpParametro("dtAnoProcesso")), 0, snpParametro("dtAnoProcesso").Value)

                ' The process-type description is looked up only when the LC integration is on and
                ' the type code is positive; otherwise the column is blank.
                If glbSistema.IntegracaoLC.Integrado And snpParametro("cdTipoProcesso").Value > 0 Then
                    stTipoProc.Value = clsTipoProcessoService.RetornaDescricaoTipoProcesso(CShort(snpParametro("cdTipoProcesso").Value), 0)
                Else
                    stTipoProc.Value = ""
                End If

                ' The gaps of 2, 3, 4, 4, 5 and 3 spaces between the fixed-width fields line the
                ' values up under the stLin1 headings.
                stLin = VB6Methods.String6(2, " ")
                stLin = stLin & stAlmoxarifado.Value

                stLin = stLin & VB6Methods.String6(3, " ")
                stLin = stLin & stNRPED.Value

                stLin = stLin & VB6Methods.String6(4, " ")
                stLin = stLin & stDatPed.Value

                stLin = stLin & VB6Methods.String6(4, " ")
                stLin = stLin & stNrproc.Value

                stLin = stLin & VB6Methods.String6(5, " ")
                stLin = stLin & stAnoProc.Value

                stLin = stLin & VB6Methods.String6(3, " ")
                stLin = stLin & stTipoProc.Value

                stLin1 = "  ALMOXARIFADO\TIPO PRODUTO               PEDIDO            DATA PEDIDO   PROCESSO   ANO   TIPO PROCESSO"
                stLin2 = "        MATERIAL                                   REQUISIÇÃO           UNID         QTDE.PEDIDA       QTDE.RECEBIDA      DATA COMPRA"

                If glbSaltouPagina Then
                    Call supImprimeLinha(stLin1, "<N>")
                    Call supImprimeLinha(stLin2, "<N>")
                End If

                ' A blank line before every order separates the order blocks.
                Call supImprimeLinha("", "")

                Call supImprimeLinha(stLin, "")

                'Imprime Itens de Pedido
                Call subMontaRelatorioItens(CShort(snpParametro("cdAlmoxarifado").Value), CStr(snpParametro("nrPedido").Value))

                Call snpParametro.MoveNext()

                j = j + 1

            Loop


            Call snpParametro.Close()

            Call supImprimeLinha("", "")
            ' The total is printed after the recordset closes, followed by restoring the cursor
            ' set by Imprime.
            Call supImprimeLinha("  Quantidade de Pedidos Listados: " & j, "<N>")
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' All three type boxes share chkTipoProdutoClick, so any change re-evaluates the count.
    ''' </summary>
    Public Sub chkTipoProduto0_Click()
        Call chkTipoProdutoClick()
    End Sub

    Public Sub chkTipoProduto1_Click()
        Call chkTipoProdutoClick()
    End Sub

    Public Sub chkTipoProduto2_Click()
        Call chkTipoProdutoClick()
    End Sub
End Class
