' Handlers and helpers for the nota entry form's controller. They cover requisition lookup,
' printing, clearing the screen, form load, paint and unload, the next requisition number, the
' next-receipt counter and a commitment balance check. Handlers share state through controller
' fields such as locPedido, the grids and locPrimeiraVez. They also share globals: glbSQL is
' assembled just before each query runs, and glbItemSelect is read after a lookup. Form_Load sets
' tab and column visibility from parameters, Form_Paint clears the form once on the first paint,
' sbbButtonBar_Limpa restores the starting state, and Form_Unload releases the service and the
' recordsets.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports CM.Comum
Imports [AS].Comum
Imports SUControls.SUButton
Imports VisualBasic6_Support

Partial Public Class clrNota
    Inherits SUControlador

    ''' <summary>
    ''' Lookup runs only when the nota's purchase orders carry requisitions. It lists Requisicao
    ''' rows for the typed warehouse with idOrigem = 0, restricted to those orders' requisition
    ''' numbers. A value picked in the lookup is copied into the field and TAB moves focus on.
    ''' </summary>
    Public Sub txtnrRequisicao_ButtonClick()

        Dim vlTexto As String = String.Empty
        Try

            'se na nota já existem requisições


            If locTemPedidoComRequisicao Then
                ' Builds a comma-separated list of quoted values, one per order. For example,
                ' orders with requisitions 10 and O'1 give '10', 'O''1'. The separator is added
                ' only after the first entry, so there is no leading comma.
                For Each PedidoCompra In locPedido

                    If Not String.IsNullOrEmpty(vlTexto) Then
                        vlTexto = vlTexto & ", "
                    End If
                    ' Doubling single quotes keeps a requisition number that contains an
                    ' apostrophe inside its SQL literal.
                    vlTexto = vlTexto & "'" & Replace(PedidoCompra.nrRequisicao, "'", "''") & "'"

                Next

                ' Val turns the warehouse text into a number, so an empty or non-numeric field
                ' yields 0 rather than an error.
                glbSQL = "SELECT * FROM Requisicao WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND idOrigem = 0"
                glbSQL = glbSQL & " AND nrRequisicao IN (" & vlTexto & ")"

                ' The call receives no query text of its own; it relies on the statement just
                ' placed in glbSQL.
                funConsultaTabela(20, "", False)

            End If

            ' glbItemSelect is read only when the lookup above ran.
            If locTemPedidoComRequisicao AndAlso glbItemSelect <> "" Then
                txtnrRequisicao.Text = glbItemSelect
                Call SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Gets the next requisition number from funProximaRequisicao for the warehouse and movement
    ''' date. The current value goes in, and the result comes back through parRequisicao, with extra
    ''' text returned in vlAno. Returns True only when a non-zero number came back and was written
    ''' to txtnrRequisicao.
    ''' </summary>
    Private Function funAlimentaRequisicao(ByRef parRequisicao As String) As Boolean
        Dim vlAno As String = ""
        funAlimentaRequisicao = False
        Try
            parRequisicao = funProximaRequisicao(mskcdAlmoxarifado.Text, VB6Methods.Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0), parRequisicao, vlAno)
            ' Val of an empty or non-numeric result is 0, so those cases count as failure as well.
            ' The transaction is rolled back. Either a generic message is shown, or, when
            ' glbMostraMensagem is off, the vlAno text is shown and the user is sent back to the
            ' requisition field on tab 4 with Grava re-enabled.
            If Val(parRequisicao) = 0 Then
                supRollback()
                If glbMostraMensagem Then
                    supSMsgBox("Erro na tentativa de localizar próxima requisição.", vbExclamation)
                Else
                    If vlAno <> "" Then
                        supSMsgBox(vlAno, vbExclamation)
                    End If
                    txtnrRequisicao.Clear()
                    txtnrRequisicao.Enabled = True
                    supVoltaCampoComSSTab(SSTabNota, txtnrRequisicao, 4)
                    sbbButtonBar.Buttons("Grava").Enabled = True
                End If
                ' The cursor is reset here because the early exit skips any later reset.
                Screen6.MousePointer = vbDefault
                Exit Function
            End If
            ' When requisitions are numbered per year (glbinRequisicaoGeral = 0), the movement
            ' year is appended. For example, number 15 becomes 15/ followed by the four-digit year
            ' of mskdtMovimento.
            If glbinRequisicaoGeral = 0 Then
                parRequisicao = parRequisicao & "/" & VB6Methods.Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If
            txtnrRequisicao.Text = parRequisicao
            funAlimentaRequisicao = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Saves the numeric part of a receipt number as the new value in ProximoRecibo for the
    ''' warehouse. With a general sequence (glbinReciboGeral non-zero), the row with dtAno = 0 is
    ''' updated; otherwise the row for parAno is updated.
    ''' </summary>
    Private Sub subAtualizaProxRecibo(ByVal parCdAlmox As Integer, ByVal parnrRecibo As String, ByVal parAno As Short)
        Dim lnrReciboNumerico As Integer
        Try
            'Separando somente o número do recibo
            lnrReciboNumerico = Val(Mid(parnrRecibo, 1, InStr(parnrRecibo, "/") - 1)) 'Pega até o "/"

            ' The value written is the text before the slash, read as a number, so a receipt 42/
            ' followed by a year stores 42.
            glbSQL = "update ProximoRecibo SET "
            glbSQL = glbSQL & "nrRecibo = " & lnrReciboNumerico
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & parCdAlmox

            If glbinReciboGeral <> 0 Then
                glbSQL = glbSQL & "   and dtAno = 0"
            Else
                glbSQL = glbSQL & "   and dtAno = " & parAno
            End If

            ' The UPDATE statement is executed through supCreateRecordset against the main
            ' database.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current nota through subImprimeNotaCompra, passing the header fields and the
    ''' movement date twice. The emitted flag is True only when an NFe number is filled in. The
    ''' hourglass cursor is shown while printing.
    ''' </summary>
    Public Sub sbbButtonBar_Imprime()
        Dim vlemitido As Boolean = False
        Try
            If mskNrNFe.Text <> "" Then
                vlemitido = True
            End If
            Screen6.MousePointer = vbHourglass
            Call subImprimeNotaCompra(1, 1, vlemitido, mskNrNFe.Text, "", "", "", mskcdAlmoxarifado.Text, "", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, mskdtMovimento.FormattedText, mskdtMovimento.FormattedText, False, True, False, True)
            Screen6.MousePointer = vbDefault
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the screen to its starting state. It clears fields and totals, recreates the item
    ''' arrays, empties the grids and collections, resets the autorization data, disables Grava,
    ''' Estorna, Anexos and Imprime, disables the tabs and returns focus to the warehouse.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            'botao limpa
            '***************************
            '* Limpando tela             *
            '***************************
            locnrLancamento = 0

            mskcdAlmoxarifado.Enabled = True
            mskNrNFe.Clear()
            mskNrNFe.Enabled = True
            glfPkNFe = 0
            mskdtMovimento.Clear()
            mskcdFornecedor.Clear()
            msknrNota.Clear()
            txtnrSerie.Clear()
            mskdtEmissao.Clear()
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            mskcdFabricante.Clear()
            mskcdFabricante.Description = ""
            txtsgUnidade.Caption = ""
            txtqtdeMaterial.Clear()
            txtnrEmpenho.Clear()
            txtnrPedido.Clear()
            txtvlPrecoUnitario.Clear()
            txtvlTotalProduto.Text = 0
            txtvlDesconto.Text = 0
            txtvlIPI.Text = 0
            txtvlFrete.Text = 0
            txtvlDespesa.Text = 0
            txtvlTotalNota.Text = 0
            txtvlBaseDesconto.Text = 0
            txtvlBaseIPI.Text = 0
            txtVlArredondamentoNota.Clear()
            locAplicacao = 0
            chkAplicacaoImediata.Value = 0
            chkConferenciaNota.Value = 0 '--insere termo de conferência
            chkConferenciaNota.Enabled = False
            chkConferenciaNota.Visible = False
            mskVlTotalLiquidado.Text = 0
            mskVlTotalLiquidado.Visible = False
            mskVlTotalLiquidado.Enabled = False
            txtnrPedidoAplicacao.Clear()
            txtnrRequisicao.Clear()
            txtnrRecibo.Clear()
            mskcdLocalReduzido.Clear()
            mskcdLocalReduzido.Description = ""
            mskcdProjeto.Clear()
            mskcdProjeto.Description = ""
            mskcdCFOP.Clear()
            mskNrOrdem.Enabled = True
            mskNrOrdem.Clear()
            mskdtEmissao.Enabled = True
            locIncluiMaterialFornecedor = 0
            ' New T(0) {} creates a one-element array at index 0, not an empty one.
            glbLoteMaterial = New glbTabMaterial(0) {}
            locMaterialVencimento = New glbTabMaterial(0) {}
            glbLocalFisico = New typSaldoLocalFisico(0) {}
            locMaterialLocalFisico = New typMaterialLocalFisico(0) {}

            'grid de itens de estoque
            VB6ArrayMethods.Redim6(locMaterialDeletado, 0, 0)
            VB6ArrayMethods.Redim6(locMaterial, 0, 0)
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)
            'grid de pedidos de compra
            locPedido.Clear()
            trgPedido.Rows = 0
            ' Grid layout is reapplied after the rows are zeroed and before the refresh, so the
            ' empty grid keeps its columns.
            ConfiguraGridPedidoCompra()
            trgPedido.Refresh(0)
            'grid de aplicações imediatas
            locAplicacaoImediata = New typAplicacaoImediata(0) {}
            trgAplicacaoImediata.Rows = 0
            trgAplicacaoImediata.Refresh(0)
            locEmpenhoMaterial.Clear()
            glbLoteLocal = New glbTabMaterial(0) {}
            locLoteLocal = New glbTabMaterial(0) {}

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Anexos").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False
            mskdtMovimento.Enabled = True
            mskcdFornecedor.Enabled = True
            cmdCadFornecedor.Enabled = True
            msknrNota.Enabled = True
            txtnrSerie.Enabled = True
            txtnrRequisicao.Enabled = True
            txtnrPedido.Enabled = True
            mskcdLocalReduzido.Enabled = True
            mskAnoAutorizacao.Clear()
            mskNrAutorizacao.Clear()
            mskcdProjeto.Enabled = True
            txtnrRecibo.Enabled = True
            locProcesso.Clear()
            trgProcesso.Rows = 0
            trgProcesso.Refresh(0)

            locMsgProduto = False
            SSTabNota.Enabled = False
            SSTabNota.Tab = 0
            ' A configured default warehouse is filled back in; otherwise the field is left blank.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = glbcdAlmoxarifadoPadrao
            Else
                mskcdAlmoxarifado.Clear()
            End If
            chkCarregaItens.Value = 1
            glfQuestionaMaterial = True

            glfConsultaEmpenhos.Limpar()

            glfAutotizacao.DeleteAll()

            glfAnoAutorizacao = 0
            glfnrAutorizacao = 0
            glfCarregouNota = False
            ' The autorization lookup form is closed only when integration is on and the program
            ' runs in the desktop environment.
            If glbinIntegradoLC <> 0 AndAlso supAmbienteDesktop() Then
                supFechaForm(My.Forms.FrmConsultaAutorizacao)
            End If

            glfEntradaNota = 0

            Screen6.MousePointer = vbDefault
            Call supVoltaCampo(mskcdAlmoxarifado)
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form once. It reads parameters that decide which tabs and fields appear,
    ''' applies permissions and layout, and loads the process-type list into column 8 of the process
    ''' grid. locPrimeiraVez is set so the first paint clears the form.
    ''' </summary>
    Public Sub Form_Load()

        Dim vlLista As List(Of clsTipoProcessoObject)

        Try

            locPrimeiraVez = True

            funMudaHelp(Me.Form)

            SSTabNota.Enabled = False
            'formas de carregar nota
            glfUsaProcesso = (Val(funLeParametro("inNrProcessoNaNotaCompra")) <> 0)
            ' Combinations handled: glbAplicacao 0 without processes hides tabs 2 and 4; 0 with
            ' processes hides tab 4; -1 with processes shows all tabs; -1 without processes hides
            ' tab 2. Any other glbAplicacao value leaves every tab visible.
            If glbAplicacao = 0 And glfUsaProcesso = False Then
                SSTabNota.TabVisible(2) = False
                SSTabNota.TabVisible(4) = False
            ElseIf glbAplicacao = 0 And glfUsaProcesso = True Then
                SSTabNota.TabVisible(4) = False
            ElseIf glbAplicacao = -1 And glfUsaProcesso = True Then
                'Pedidos de Compra e Aplicação Imediata
            ElseIf glbAplicacao = -1 And glfUsaProcesso = False Then
                SSTabNota.TabVisible(2) = False     'Pedidos de Compra
            End If
            If glbinIntegradoLC Then
                picAutorizacao.Visible = True
            Else
                picAutorizacao.Visible = False
            End If
            picDadosAplicacaoImediata.Visible = False
            If glbinRequisicaoPendente = 0 Then
                txtnrRecibo.Visible = False
            End If

            supAtribuiPermissaoBotoes(Me.Form)
            supTornaLabelTransparente(Me.Form)
            supCentralizaForm(Me.Form)

            If glbcdUF <> 23 Then
                mskcdCFOP.Visible = False
            End If
            glfFormaCarregamento = Val(funLeParametro("inTipoSelecaoAutorizacaoCompra"))

            'Tem ordem nas notas?
            If Val(funLeParametro("inNrOrdemNotaRecebimento")) <> 0 Then
                mskNrOrdem.Visible = True
            Else
                mskNrOrdem.Visible = False
            End If

            ' With both processes and integration on, grid columns 5 to 8 become read-only while
            ' the grid itself stays editable.
            If glfUsaProcesso AndAlso glbinIntegradoLC Then
                trgProcesso.Column(5).Editable = False
                trgProcesso.Column(6).Editable = False
                trgProcesso.Column(7).Editable = False
                trgProcesso.Column(8).Editable = False
            End If

            trgProcesso.Editable = True

            ' Each process type's description and Id are stored at its list position plus one, so
            ' the value-list entries start at 1.
            vlLista = clsTipoProcessoService.RetornaListaTiposProcesso(enuTipoListagemTipoProcesso.Todos)
            For Each Item In vlLista
                trgProcesso.Column(8).VListText(vlLista.IndexOf(Item) + 1) = Item.Descricao
                trgProcesso.Column(8).VListData(vlLista.IndexOf(Item) + 1) = Item.Id
            Next

            ' Quantity input follows the globally configured quantity mask.
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara

            supCentralizaForm(Me.Form)

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' supLimpaForm runs only on the first paint after Form_Load; the flag is cleared first so
    ''' later repaints skip it.
    ''' </summary>
    Public Sub Form_Paint()
        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Me.Form)
        End If
    End Sub

    ''' <summary>
    ''' The service is shut down before its reference is dropped. Each recordset is closed only if
    ''' it was created.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        Try
            glfEngrenagemCM.Destroi_Servico()
            glfEngrenagemCM = Nothing
            glfConsultaEmpenhos = Nothing

            If Not snpxRef Is Nothing Then

                snpxRef.Close()

            End If

            If Not snpMovimento Is Nothing Then

                snpMovimento.Close()

            End If

            If Not snpMovimentoVencimento Is Nothing Then

                snpMovimentoVencimento.Close()

            End If
        Catch
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether a supplier's commitment still has a positive balance in the integrated
    ''' database. Returns -1 when integration is off or when the summed balance is above zero.
    ''' Returns 0 when the balance is zero or negative, or when the query cannot be opened.
    ''' </summary>
    Private Function funIntProcuraEmpenho(ByVal pcdFornecedor As String, ByVal pnrEmpenho As String) As Short

        Dim rst As DAORecordset

        On Error GoTo TrataErro

        If Not glbinIntegradoLC Then
            funIntProcuraEmpenho = -1
            Exit Function
        End If

        funIntProcuraEmpenho = 0
        ' After the integration check, errors go to lErro, which reports the error number and
        ' message when reading the movements fails.
        On Error GoTo lErro
        ' Platform 1 uses IIF syntax and the other platforms use CASE. Both give a positive sum
        ' for idTipoLancamento 1 and a negated sum for other types.
        If glbPlataforma = 1 Then
            glbSQL = "SELECT IIF(idTipoLancamento=1,sum(vlMovimento),sum(vlMovimento*-1)) as Saldo "
            glbSQL = glbSQL & " FROM MovimentoIntegracaoPedidoLCCP "
            glbSQL = glbSQL & " WHERE cdFornecedor = " & Val(pcdFornecedor)
            glbSQL = glbSQL & " AND nrEmpenho = '" & Replace(pnrEmpenho, "'", "''") & "'"
            glbSQL = glbSQL & " GROUP BY idtipolancamento,vlMovimento"
        Else
            glbSQL = "SELECT"
            glbSQL = glbSQL & "     case when idTipoLancamento=1"
            glbSQL = glbSQL & "     then sum(vlMovimento)"
            glbSQL = glbSQL & "     else sum(vlMovimento)*-1"
            glbSQL = glbSQL & "     end as Saldo"
            glbSQL = glbSQL & " FROM MovimentoIntegracaoPedidoLCCP"
            glbSQL = glbSQL & " WHERE cdFornecedor = " & Val(pcdFornecedor)
            glbSQL = glbSQL & " AND nrEmpenho = '" & Replace(pnrEmpenho, "'", "''") & "'"
            glbSQL = glbSQL & " group by idtipolancamento,vlMovimento"
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenDynaset, glbPlataformaLC, rst) Then
            Exit Function
        End If
        Dim vlsaldo As Decimal = 0
        ' Balances from all returned rows are added together. For example, rows of 500 for type 1
        ' and 200 for another type give 500 - 200 = 300, so the function returns -1.
        Do While Not rst.EOF
            vlsaldo += rst("Saldo").Value
            rst.MoveNext()
        Loop
        rst.Close()
        If vlsaldo <= 0 Then
            Exit Function
        End If
        funIntProcuraEmpenho = -1
        Exit Function

lErro:
        supSMsgBox(String.Format("Aconteceu o seguinte erro na tentativa de ler a movimentação do {0}", "GARMETIX LC") & Chr(13) & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbExclamation + vbOKOnly)
        rst.Close()
        Exit Function

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function

    End Function

End Class
