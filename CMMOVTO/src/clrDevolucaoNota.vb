' Runs a data-entry screen that records goods from a received supplier invoice going back to that
' supplier, and can reload an existing return so it can be reversed or printed. The header is
' validated field by field as focus leaves each one, in this order: warehouse, movement date,
' supplier, return number, issue date and reason, and each accepted field is then locked. Items
' are then picked from the invoice's operation-7 movement rows, checked against the remaining
' balance, split into lots and physical locations, and stored in the locMaterial array behind the
' grid. Recordsets and arrays held as fields carry state from one event to the next, so later
' checks read values that earlier checks left in snpMovimento and locAplicacao. Helper functions
' push quantities into the IntegraInstrumentoPedido integration table and build accounting entries
' through clsEngrenagemCM, choosing service numbers by whether the call is a reversal.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary.VBRUN

Imports [AS].ValidadorSefaz
Imports System.Text

Partial Public Class clrDevolucaoNota
    Inherits SUControlador


    ''' <summary>
    ''' Shared by several events, and each validation reopens it with its own filter. Any code that
    ''' reads a column from it gets the row of whichever query ran last, so the order of the
    ''' validations decides what it sees.
    ''' </summary>
    Dim snpMovimento            As DAORecordset
    ''' <summary>
    ''' The nrPedido and cdMaterial of its current row pick the order and material whose received
    ''' quantity funIntLicitacaoNota raises.
    ''' </summary>
    Dim snpItemPedido           As DAORecordset
    ''' <summary>
    ''' The nrPedido and cdMaterial of its current row pick the order and material whose received
    ''' quantity funIntLicitacaoExcluiNota lowers.
    ''' </summary>
    Dim snpItemEntregue         As DAORecordset
    ''' <summary>
    ''' Filled in mskCdMaterial_Leave with the SaldoLocalFisico rows for the chosen warehouse and
    ''' material. Its locations are merged into locMaterialLocalFisico.
    ''' </summary>
    Dim snpSaldoLocalFisico     As DAORecordset
    ''' <summary>
    ''' Holds MovimentoVencimento lot rows that are read while reversing. Like the other recordset
    ''' fields, it is closed in Form_Unload only if it was ever assigned.
    ''' </summary>
    Dim snpMovimentoVencimento  As DAORecordset
    Dim snpMovimentoLocalFisico As DAORecordset

    ''' <summary>
    ''' Set in Form_Load and cleared at the first Paint, so supLimpaForm runs only once. Since the
    ''' field is a Short, True is stored as -1.
    ''' </summary>
    Dim locPrimeiraVez       As Short
    ''' <summary>
    ''' Entry number of the invoice movement row for the current material, found in
    ''' txtqtdeMaterial_Leave. funPreContabilizacao later passes it to every InsereLancamento call.
    ''' </summary>
    Dim locnrLancamento      As Integer

    ''' <summary>
    ''' Copy of inAplicacaoImediata from the first operation-7 row of the chosen invoice, set by
    ''' ValidaNrSerie. A nonzero value makes ValidaCdMaterial compute the balance from the invoice
    ''' itself, and makes txtqtdeMaterial_Leave skip physical locations.
    ''' </summary>
    Dim locAplicacao           As Short
    Dim locCustoMedio          As Decimal
    ''' <summary>
    ''' Balance the current material can still return, set by ValidaCdMaterial. ValidaQtdeMaterial
    ''' uses it as the upper limit for the typed quantity.
    ''' </summary>
    Dim locsldQuantidade       As Decimal

    Dim loctabitens()          As String
    ''' <summary>
    ''' A field, not a local, and most methods use it as their loop index. txtqtdeMaterial_Leave
    ''' relies on the value it holds after a search loop ends, to address the new grid row.
    ''' </summary>
    Dim locIndice       As Short
    Dim locContador     As Short
    Dim locContadorAux  As Short

    ''' <summary>
    ''' Backing store for the grid. Slot 0 is never shown, rows 1 to UBound match grid rows 1 to
    ''' Rows, and UBound 0 means the return has no items yet.
    ''' </summary>
    Dim locMaterial()           As typMaterialRequisicao
    ''' <summary>
    ''' Lot entries for every material in the return. When a material is edited again, its entries
    ''' are copied out to glbLoteMaterial and blanked (cdMaterial 0) instead of removed, and the
    ''' edited result is appended again.
    ''' </summary>
    Dim locMaterialVencimento() As glbTabMaterial
    ''' <summary>
    ''' Physical-location entries for every material, kept with the same blank-and-append pattern as
    ''' the lot array. Blanked entries have cdMaterial 0, so the lookups that match on material code
    ''' pass over them.
    ''' </summary>
    Dim locMaterialLocalFisico() As typMaterialLocalFisico

    Dim locEvento            As Integer
    Dim locTotalOperacao     As Decimal
    Dim locQtdeMaterial      As Decimal
    ''' <summary>
    ''' Passed to funOperacaoMatrizLoteLocal with operation 1 before the lot window opens. It is
    ''' passed again with operation 0 after the window, whether the user confirms or cancels.
    ''' </summary>
    Dim locLoteLocal()       As glbTabMaterial
    Dim locLoteLocalAux()    As glbTabMaterial

    ''' <summary>
    ''' Collects accounting entries in funPreContabilizacao. Created in New and destroyed through
    ''' Destroi_Servico in Form_Unload.
    ''' </summary>
    Dim glfEngrenagemCM      As clsEngrenagemCM
    Dim glfConsultaEmpenhos  As clsConsultaEmpenhos
    ''' <summary>
    ''' When it is False and Estorna is enabled, changed items are flagged Refazer and the location
    ''' window opens in ALTERAMATERIAL mode instead of SAIDA.
    ''' </summary>
    Dim glfIntegradoCP       As Boolean

    Dim locDevolucaoRequisicao As Boolean
    ''' <summary>
    ''' Recomputed for each item inside funPreContabilizacao. It decides between service numbers and
    ''' the last argument of InsereLancamento.
    ''' </summary>
    Dim glfMovimentoDeAnoAnterior As Boolean
    ''' <summary>
    ''' True when the item's invoice entry has a MOVIMENTOLIQUIDACAOEMP row. In that case
    ''' funPreContabilizacao adds no entries for the item.
    ''' </summary>
    Dim locEntradaNotaTemLiq   As Boolean

    Dim glfMensagem      As String

    ''' <summary>
    ''' The form goes to the base controller. The accounting engine and commitment query helpers are
    ''' created here so that later events and Form_Unload can use them without null checks.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
        glfEngrenagemCM = New clsEngrenagemCM()
        glfConsultaEmpenhos = New clsConsultaEmpenhos()
        glfMensagem = ""
    End Sub

    Public Property mskcdAlmoxarifado As ISUMask
    Public Property mskdtMovimento As ISUMask
    Public Property mskcdFornecedor As ISUMask
    Public Property txtnrDevolucao As ISUMask
    Public Property mskdtEmissao As ISUMask
    Public Property mskcdMotivo As ISUMask
    Public Property msknrNota As ISUMask
    Public Property mskdtNota As ISUMask
    Public Property mskcdMaterial As ISUMask
    Public Property txtqtdeMaterial As ISUMask
    Public Property txtnrSerie As ISUMask
    ''' <summary>
    ''' Requisition return number. ValidaNrSerie enables it only when the first item comes from an
    ''' immediate-application invoice; in every other case it stays disabled.
    ''' </summary>
    Public Property txtnrDevolucaoEntrega As ISUMask
    Public Property txtsgUnidade As ISUMask
    Public Property txtvlCustoItem As ISUMask

    ''' <summary>
    ''' The grid does not store its cells. It raises Fetch for each cell, and trgMaterial_Fetch
    ''' answers from locMaterial, so changing Rows and calling Refresh is enough to redraw it.
    ''' </summary>
    Public WithEvents trgMaterial As ISUGrid
    Public Property sbbButtonBar As ISUButtonBar

    ''' <summary>
    ''' Item-entry area. It is enabled once txtnrDevolucao_Leave accepts a return number, and
    ''' disabled again by Limpa.
    ''' </summary>
    Public Property picResto As ISUPictureBox

    Private glfFornecedor As clsFornecedor

    ''' <summary>
    ''' Opens the generic lookup 62. A chosen code comes back in the global glbItemSelect.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_ButtonClick()

        Try
            funConsultaTabela(62, "", False)

            ' A non-empty selection is copied into the field. The TAB keystroke moves focus so
            ' that mskcdAlmoxarifado_Leave validates the code just as if it had been typed.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Handles button-bar events without a dedicated handler. Only "Estorna" is acted on, and any
    ''' other event name is ignored.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        Try
            Select Case parEvento

                Case "Estorna"
                    subEstornaDevolucao()

            End Select

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrDevolucao_ButtonClick()

        Try

            ' The lookup query is left in the global glbSQL just before funConsultaTabela is
            ' called, and that call takes no query argument.
            glbSQL = "SELECT " & _
                     "cdAlmoxarifado, nrDocumento, dtEmissao, dtMovimento"
            glbSQL &= " FROM Movimento"
            ' Val turns an empty or non-numeric field into 0, so the query stays valid and simply
            ' finds nothing.
            glbSQL &= " WHERE cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
            glbSQL &= " AND cdOperacao = 4"
            glbSQL &= " AND cdFornecedor = " & CStr(Val(mskcdFornecedor.Text))
            ' A return has one movement row per item. GROUP BY on the header columns collapses
            ' them into one lookup line per return document.
            glbSQL &= " GROUP BY cdAlmoxarifado, nrDocumento, dtEmissao, dtMovimento"

            funConsultaTabela(25, "", False)

            If glbItemSelect <> "" Then
                txtnrDevolucao.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If


        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdFornecedor_ButtonClick()

        Try

            ' A new clsFornecedor is created on each click, and its ConsultaF2 opens the supplier
            ' search on this form.
            glfFornecedor = New clsFornecedor()

            glfFornecedor.ConsultaF2(Form)

            If glbItemSelect <> "" Then
                mskcdFornecedor.Text = glbItemSelect
                ' glbItemSelect is reset after use so a later lookup cannot pick up this supplier
                ' code by mistake.
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdMaterial_ButtonClick()

        Try

            ' Only materials that appear in the chosen invoice's operation-7 rows for this
            ' warehouse and supplier are offered.
            glbSQL = "SELECT  Produto.cdMaterial, Produto.daMaterial"
            glbSQL &= " FROM Movimento, Produto"
            glbSQL &= " WHERE Movimento.cdMaterial = Produto.cdMaterial"
            glbSQL &= " AND cdOperacao = 7 "
            glbSQL &= " AND cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
            glbSQL &= " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            ' An empty series is searched as a single space, the same value ValidaNrSerie writes
            ' into the field and txtqtdeMaterial_Leave stores for items.
            glbSQL &= " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL &= " AND cdFornecedor = " & CStr(Val(mskcdFornecedor.Text))
            glbSQL &= " GROUP BY Produto.cdMaterial, Produto.daMaterial"

            ' Paginated lookup 24 over the query left in glbSQL. A pick triggers the material's
            ' Leave validation through TAB.
            sugConsultaTabelaPaginada(Form, 24, False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskcdMotivo_ButtonClick()

        Try

            funConsultaTabela(3, "", False)

            If glbItemSelect <> "" Then
                mskcdMotivo.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The print style comes from glbinImprimeDevNota. Variavel passes the return number twice,
    ''' plus the year of the movement date, to subImprimeVariavel. Fixo calls
    ''' funFDImprimeDevolucaoNota. Any other value prints nothing.
    ''' </summary>
    Sub sbbButtonBar_Imprime()

        Try
            If glbinImprimeDevNota = TipoImpressaoMovimento.Variavel Then
                subImprimeVariavel("N", glbcdDevNota, mskcdAlmoxarifado.Text, txtnrDevolucao.Text, txtnrDevolucao.Text, " ", "", _
                                                     "", Year(mskdtMovimento.FormattedText), True, "")
            ElseIf glbinImprimeDevNota = TipoImpressaoMovimento.Fixo Then
                funFDImprimeDevolucaoNota(txtnrDevolucao.Text, mskcdAlmoxarifado.Text, False)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the screen to its starting state so a new return can be typed. It is also the only
    ''' shown place that re-enables the header fields after their Leave handlers lock them.
    ''' </summary>
    Sub sbbButtonBar_Limpa()

        Try

            ' If a default warehouse is configured (nonzero), it is prefilled; its description is
            ' still cleared and is filled again on Leave.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxarifado.Text = CStr(glbcdAlmoxarifadoPadrao)
            Else
                mskcdAlmoxarifado.Clear()
            End If
            mskcdAlmoxarifado.Description = ""
            mskdtMovimento.Clear()
            mskcdFornecedor.Clear()
            mskcdFornecedor.Description = ""
            txtnrDevolucao.Clear()
            txtnrDevolucaoEntrega.Clear()
            mskdtEmissao.Clear()
            mskcdMotivo.Clear()
            mskcdMotivo.Description = ""
            msknrNota.Clear()
            txtnrSerie.Clear()
            mskdtNota.Clear()
            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""

            txtsgUnidade.Clear()
            txtqtdeMaterial.Clear()
            ' The quantity mask is reset to the zero-filled version of the global quantity mask.
            txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(enuTipoMascara.PreencheComZeros)
            txtvlCustoItem.Clear()

            ' Every working array is cut back to slot 0 only. The rest of the class treats UBound
            ' 0 as "no entries", and txtnrDevolucao_Leave fills its arrays from index 1 on that
            ' basis.
            ReDim glbLocalFisico(0)
            ReDim locMaterialLocalFisico(0)
            ReDim glbLoteMaterial(0)
            ReDim locMaterialVencimento(0)
            Redim6(locMaterial, 0, 0)

            ' Setting Rows to 0 and refreshing row 0 clears the grid, because the grid reads its
            ' cells from locMaterial, which was just emptied.
            trgMaterial.Rows = 0
            trgMaterial.Refresh(0)

            ReDim glbLoteLocal(0)
            ReDim locLoteLocal(0)

            ' Grava is enabled only after an item is added. Estorna and Imprime are enabled only
            ' after an existing return is loaded.
            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False

            mskcdAlmoxarifado.Enabled = True
            mskdtMovimento.Enabled = True
            mskcdFornecedor.Enabled = True
            txtnrDevolucao.Enabled = True
            ' The requisition return number stays disabled until ValidaNrSerie finds an
            ' immediate-application invoice.
            txtnrDevolucaoEntrega.Enabled = False
            mskdtEmissao.Enabled = True
            mskcdMotivo.Enabled = True
            msknrNota.Enabled = True
            txtnrSerie.Enabled = True
            mskcdMaterial.Enabled = True
            txtqtdeMaterial.Enabled = True
            trgMaterial.Enabled = True
            picResto.Enabled = False

            ' Focus goes back to the warehouse, the first field in the validation chain.
            supVoltaCampo(mskcdAlmoxarifado)
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
            locDevolucaoRequisicao = False

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Sets permissions on the buttons, label transparency and centring. The actual clearing of the
    ''' form is left to the first Paint through locPrimeiraVez.
    ''' </summary>
    Public Sub Form_Load()

        Try

            locPrimeiraVez = True

            Call supAtribuiPermissaoBotoes(Form)

            Call supTornaLabelTransparente(Form)
            Call supCentralizaForm(Form)

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            ' Runs supLimpaForm on the first Paint only; later repaints leave the fields as they
            ' are.
            If locPrimeiraVez = True Then

                locPrimeiraVez = False

                Call supLimpaForm(Form)

            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Closes whichever recordset fields were opened during the session. Each one is checked for
    ''' Nothing because it is only assigned once its query has run.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)

        Try

            If Not snpMovimento Is Nothing Then
                snpMovimento.Close()
            End If

            If Not snpItemPedido Is Nothing Then
                snpItemPedido.Close()
            End If

            If Not snpItemEntregue Is Nothing Then
                snpItemEntregue.Close()
            End If

            If Not snpSaldoLocalFisico Is Nothing Then
                snpSaldoLocalFisico.Close()
            End If

            If Not snpMovimentoVencimento Is Nothing Then
                snpMovimentoVencimento.Close()
            End If

            If Not snpMovimentoLocalFisico Is Nothing Then
                snpMovimentoLocalFisico.Close()
            End If

            ' The engine's service is shut down before the reference is released.
            glfEngrenagemCM.Destroi_Servico()
            glfEngrenagemCM = Nothing

            glfConsultaEmpenhos = Nothing

        Catch
            Call supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lowers received quantities in IntegraInstrumentoPedido for the order and material of the
    ''' current snpItemEntregue row, spreading locQtdeMaterial over the matching sequence rows in
    ''' the order they are read. It returns True when integration is off, when no row matches, or
    ''' when every update succeeds, and False otherwise.
    ''' </summary>
    Private Function funIntLicitacaoExcluiNota() As Short

        Dim snpQtdePedida   As DAORecordset
        Dim locQtdeItem     As Decimal

        On Error GoTo Err_Renamed

        funIntLicitacaoExcluiNota = False

        ' Without integration there is nothing to sync, and the caller gets True.
        If Not glbinIntegradoLC Then
            funIntLicitacaoExcluiNota = True
            Exit Function
        End If

        glbSQL = "SELECT DISTINCT IntegraInstrumentoPedido.qtdePedida, IntegraInstrumentoPedido.qtdeRecebida, "
        glbSQL &= " IntegraInstrumentoPedido.nrProcesso, IntegraInstrumentoPedido.dtAnoProcesso, "
        glbSQL &= " IntegraInstrumentoPedido.cdTipoProcesso, IntegraInstrumentoPedido.dtAnoInstrumentoContratual, "
        glbSQL &= " IntegraInstrumentoPedido.nrInstrumentoContratual, IntegraInstrumentoPedido.cdFornecedor, "
        glbSQL &= " IntegraInstrumentoPedido.cdMaterial"
        glbSQL &= " FROM Pedido, IntegraInstrumentoPedido"
        glbSQL &= " WHERE Pedido.nrProcesso = IntegraInstrumentoPedido.nrProcesso"
        glbSQL &= " AND Pedido.dtAnoProcesso = IntegraInstrumentoPedido.dtAnoProcesso"
        glbSQL &= " AND Pedido.cdTipoProcesso = IntegraInstrumentoPedido.cdTipoProcesso"
        glbSQL &= " AND Pedido.cdAlmoxarifado=" & mskcdAlmoxarifado.Text
        glbSQL &= " AND Pedido.nrPedido=""" & (supDuplicaAspas(snpItemEntregue("nrPedido").Value)) & """"
        glbSQL &= " AND IntegraInstrumentoPedido.cdMaterial=" & snpItemEntregue("cdMaterial").Value

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpQtdePedida) Then Exit Function

        ' No matching integration rows means there is nothing to reverse, which counts as success.
        If snpQtdePedida.EOF Then
            funIntLicitacaoExcluiNota = True
            snpQtdePedida.Close()
            Exit Function
        End If

        ' locQtdeItem is the quantity still to remove, and it shrinks as each sequence row absorbs
        ' part of it.
        locQtdeItem = locQtdeMaterial

        'Este trecho garante a sincronizacao das Qtdes Recebidas quando forem mais de uma Sequencia/Item
        While snpQtdePedida.EOF = False

            'Caso a Qtde Pedida seja MENOR que a Recebida na primeira sequencia do Empenho relacionado
            'Eh necessario diminuir toda a qtde Recebida e passar para a proxima sequencia cadastrada
            If snpQtdePedida("qtdePedida").Value < locQtdeItem Then
                ' Trace for removing 10: a first row with ordered 6 and received 6 has 6 < 10, so
                ' it is set to 0 and 4 is left. A second row with ordered 8 and received 5 goes to
                ' the Else branch.
                locQtdeItem = locQtdeItem - snpQtdePedida("qtdeRecebida").Value
                glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = 0"
                glbSQL &= " WHERE dtAnoProcesso = " & snpQtdePedida("dtAnoProcesso").Value
                glbSQL &= " AND cdTipoProcesso = " & snpQtdePedida("cdTipoProcesso").Value
                glbSQL &= " AND nrProcesso = " & snpQtdePedida("nrProcesso").Value
                glbSQL &= " AND dtAnoInstrumentoContratual = " & snpQtdePedida("dtAnoInstrumentoContratual").Value
                glbSQL &= " AND nrInstrumentoContratual = " & snpQtdePedida("nrInstrumentoContratual").Value
                glbSQL &= " AND cdFornecedor = " & snpQtdePedida("cdFornecedor").Value
                glbSQL &= " AND cdMaterial = " & snpQtdePedida("cdMaterial").Value

                ' Without an output recordset, supCreateRecordset just runs the UPDATE. On failure
                ' the function closes the query and returns False.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                    snpQtdePedida.Close()
                    Exit Function
                End If
            Else
                Dim locresultado As Decimal
                ' Continuing the trace: 5 received minus 4 still to remove gives 1. The row is
                ' rewritten with 1 and nothing is left to remove.
                locresultado = snpQtdePedida("qtdeRecebida").Value - locQtdeItem
                'Caso o Resultado da Qtde Recebida menos a Qtde Material seja negativo
                'Eh necessário alterar o valor Recebido pelo saldo de quantidade material
                If locresultado < 0 Then
                    ' A negative result means this row cannot absorb everything. With 2 received
                    ' and 5 to remove, the result is -3, so the row is zeroed and 3 carries on to
                    ' the next row.
                    locQtdeItem = locresultado * -1
                    glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = 0"
                    glbSQL &= " WHERE dtAnoProcesso = " & snpQtdePedida("dtAnoProcesso").Value
                    glbSQL &= " AND cdTipoProcesso = " & snpQtdePedida("cdTipoProcesso").Value
                    glbSQL &= " AND nrProcesso = " & snpQtdePedida("nrProcesso").Value
                    glbSQL &= " AND dtAnoInstrumentoContratual = " & snpQtdePedida("dtAnoInstrumentoContratual").Value
                    glbSQL &= " AND nrInstrumentoContratual = " & snpQtdePedida("nrInstrumentoContratual").Value
                    glbSQL &= " AND cdFornecedor = " & snpQtdePedida("cdFornecedor").Value
                    glbSQL &= " AND cdMaterial = " & snpQtdePedida("cdMaterial").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                        snpQtdePedida.Close()
                        Exit Function
                    End If
                Else
                    ' Parameterised update with the reduced received quantity. @p0 to @p7 follow
                    ' the argument order after the SQL text.
                    supExecutaParametros("UPDATE IntegraInstrumentoPedido SET qtdeRecebida = @p0 WHERE dtAnoProcesso = @p1 AND cdTipoProcesso = @p2 AND nrProcesso = @p3" &
                                         " AND dtAnoInstrumentoContratual = @p4 AND nrInstrumentoContratual = @p5 AND cdFornecedor = @p6 AND cdMaterial = @p7",
                                         locresultado, snpQtdePedida("dtAnoProcesso").Value, snpQtdePedida("cdTipoProcesso").Value, snpQtdePedida("nrProcesso").Value,
                                         snpQtdePedida("dtAnoInstrumentoContratual").Value, snpQtdePedida("nrInstrumentoContratual").Value, snpQtdePedida("cdFornecedor").Value, snpQtdePedida("cdMaterial").Value)
                    ' With nothing left to remove, each later row goes through this same branch
                    ' and is rewritten with its own received quantity minus 0, that is, unchanged.
                    locQtdeItem = 0
                End If
            End If


            snpQtdePedida.MoveNext()
        End While

        ' After all rows are adjusted, the integration version is bumped through the shared
        ' integration service.
        Call clsIntegracaoService.AtualizaVersaoIntegracaoLCCM()

        snpQtdePedida.Close()

        funIntLicitacaoExcluiNota = True

        Exit Function

        supSMsgBox("Ocorreu o seguinte erro ao tentar gravar no Licitações e Contratos." & vbCr & "Erro " & CStr(Err.Number) & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function

' supVerificaErro returning 1 retries the failing statement, and 2 exits. Any other result rolls
' back with errors suppressed. In every exit path the function keeps its initial False.
Err_Renamed:

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' Resume
                Resume
            Case 2 ' Exit Function
                Exit Function
        End Select

        On Error Resume Next
        supRollback()
        Exit Function

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Function

    ''' <summary>
    ''' Raises received quantities in IntegraInstrumentoPedido by locQtdeMaterial for the order and
    ''' material of the current snpItemPedido row, filling pending sequence rows in the order they
    ''' are read. After the integration check, errors go to Err_dbLicit, which reports the failure
    ''' and returns False.
    ''' </summary>
    Private Function funIntLicitacaoNota() As Short

        Dim snpQtdePedida        As DAORecordset
        Dim locQtdeItem          As Decimal

        On Error GoTo Err_Renamed

        funIntLicitacaoNota = False

        ' Without integration the function succeeds at once and touches nothing.
        If Not glbinIntegradoLC Then
            funIntLicitacaoNota = True
            Exit Function
        End If

        On Error GoTo Err_dbLicit
        glbSQL = "SELECT DISTINCT IntegraInstrumentoPedido.qtdePedida, IntegraInstrumentoPedido.qtdeRecebida, "
        glbSQL &= " IntegraInstrumentoPedido.nrProcesso, IntegraInstrumentoPedido.dtAnoProcesso, "
        glbSQL &= " IntegraInstrumentoPedido.cdTipoProcesso, IntegraInstrumentoPedido.dtAnoInstrumentoContratual, "
        glbSQL &= " IntegraInstrumentoPedido.nrInstrumentoContratual, IntegraInstrumentoPedido.cdFornecedor, "
        glbSQL &= " IntegraInstrumentoPedido.cdMaterial"
        glbSQL &= " FROM Pedido, IntegraInstrumentoPedido"
        glbSQL &= " WHERE Pedido.nrProcesso = IntegraInstrumentoPedido.nrProcesso"
        glbSQL &= " AND Pedido.dtAnoProcesso = IntegraInstrumentoPedido.dtAnoProcesso"
        glbSQL &= " AND Pedido.cdTipoProcesso = IntegraInstrumentoPedido.cdTipoProcesso"
        glbSQL &= " AND Pedido.cdAlmoxarifado=" & mskcdAlmoxarifado.Text
        glbSQL &= " AND Pedido.nrPedido=" & fugAjustaCampoSQL(snpItemPedido("nrPedido").Value, enuContainerDataType.fugAjustaStr, False)
        glbSQL &= " AND IntegraInstrumentoPedido.cdMaterial=" & snpItemPedido("cdMaterial").Value

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpQtdePedida) Then Exit Function

        ' In this direction a missing integration row is an error. The function reports it, then
        ' closes the query and rolls back at Fim_Exclui.
        If snpQtdePedida.EOF Then
            Call supSMsgBox("Erro na leitura da tabela IntegraInstrumentoPedidoAM !", vbExclamation + vbOKOnly)
            funIntLicitacaoNota = False
            GoTo Fim_Exclui

        End If


        locQtdeItem = locQtdeMaterial

        'Este trecho garante a sincronizacao das Qtdes Recebidas quando forem mais de uma Sequencia/Item
        While snpQtdePedida.EOF = False
            ' Once the whole quantity is placed, the remaining rows are only stepped over.
            If locQtdeItem <> 0 Then
                'Se a Qtde Pedida for maior que a Recebida significa que está pendente
                If snpQtdePedida("qtdePedida").Value > snpQtdePedida("qtdeRecebida").Value Then
                    'Caso a Qtde Pedida seja MENOR que a Recebida na primeira sequencia do Empenho relacionado
                    'Eh necessario diminuir toda a qtde Recebida e passar para a proxima sequencia cadastrada
                    If (snpQtdePedida("qtdePedida").Value - snpQtdePedida("qtdeRecebida").Value) < locQtdeItem Then
                        ' Trace for adding 10: a row with ordered 8 and received 5 has 3 pending,
                        ' and 3 < 10, so it is set to 8 (full) and 7 is left. A next row with
                        ' ordered 20 and received 0 has 20 pending, which is not below 7, so the
                        ' Else branch sets it to 7.
                        glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = " & funConvNumAmericano(snpQtdePedida("qtdePedida").Value)
                        glbSQL &= " WHERE dtAnoProcesso = " & snpQtdePedida("dtAnoProcesso").Value
                        glbSQL &= " AND cdTipoProcesso = " & snpQtdePedida("cdTipoProcesso").Value
                        glbSQL &= " AND nrProcesso = " & snpQtdePedida("nrProcesso").Value
                        glbSQL &= " AND dtAnoInstrumentoContratual = " & snpQtdePedida("dtAnoInstrumentoContratual").Value
                        glbSQL &= " AND nrInstrumentoContratual = " & snpQtdePedida("nrInstrumentoContratual").Value
                        glbSQL &= " AND cdFornecedor = " & snpQtdePedida("cdFornecedor").Value
                        glbSQL &= " AND cdMaterial = " & snpQtdePedida("cdMaterial").Value

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then Exit Function

                        locQtdeItem = locQtdeItem - (snpQtdePedida("qtdePedida").Value - snpQtdePedida("qtdeRecebida").Value)
                    Else
                        ' The remaining quantity fits in this row, so it is added to what was
                        ' already received, and nothing is left to place.
                        glbSQL = "UPDATE IntegraInstrumentoPedido SET qtdeRecebida = " & funConvNumAmericano(snpQtdePedida("qtdeRecebida").Value + locQtdeItem)
                        glbSQL &= " WHERE dtAnoProcesso = " & snpQtdePedida("dtAnoProcesso").Value
                        glbSQL &= " AND cdTipoProcesso = " & snpQtdePedida("cdTipoProcesso").Value
                        glbSQL &= " AND nrProcesso = " & snpQtdePedida("nrProcesso").Value
                        glbSQL &= " AND dtAnoInstrumentoContratual = " & snpQtdePedida("dtAnoInstrumentoContratual").Value
                        glbSQL &= " AND nrInstrumentoContratual = " & snpQtdePedida("nrInstrumentoContratual").Value
                        glbSQL &= " AND cdFornecedor = " & snpQtdePedida("cdFornecedor").Value
                        glbSQL &= " AND cdMaterial = " & snpQtdePedida("cdMaterial").Value

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then Exit Function

                        locQtdeItem = 0
                    End If
                End If
            End If
            snpQtdePedida.MoveNext()
        End While

        ' The version counter is bumped in the main database first.
        glbSQL = "UPDATE IntegraParametrosLCCM SET "
        glbSQL &= "nrVersao = nrVersao + 1"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            funIntLicitacaoNota = False
            GoTo Fim_Exclui
        End If


        ' The same UPDATE is then run on the second connection (glbDataBaseLC). A failure on
        ' either one rolls back and returns False.
        glbSQL = "UPDATE IntegraParametrosLCCM SET "
        glbSQL &= "nrVersao = nrVersao + 1"


        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.dbOpenSnapshot, glbPlataformaLC) Then
            funIntLicitacaoNota = False
            GoTo Fim_Exclui
        End If


        snpQtdePedida.Close()

        funIntLicitacaoNota = True

        Exit Function

' Reports the failing error number with its translated text. The function then exits with the
' False set at entry.
Err_dbLicit:

        supSMsgBox("Ocorreu o seguinte erro ao tentar gravar no Licitações e Contratos." & vbCr & "Erro " & CStr(Err.Number) & "-" & supRetornaErroTraduzido(Err, False), vbCritical)
        Exit Function
        Resume

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' Resume
                Resume
            Case 2 ' Exit Function
                Exit Function
        End Select

' Shared cleanup for failure paths: closes the query and rolls back, with errors ignored so the
' cleanup itself cannot raise.
Fim_Exclui:

        On Error Resume Next
        snpQtdePedida.Close()
        supRollback()

        Exit Function

Err_Renamed:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Function

    ''' <summary>
    ''' Runs the header checks in screen order and stops at the first failure. Each check shows its
    ''' own message and moves focus back to the field at fault, so this function only passes on the
    ''' result.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        ValidaCampos = False

        Try
            If Not ValidaCdAlmoxarifado() Then
                Exit Function
            End If
            If Not ValidaDtMovimento() Then
                Exit Function
            End If

            If Not ValidaCdFornecedor() Then
                Exit Function
            End If

            If Not ValidaDtEmissao() Then
                Exit Function
            End If

            If Not ValidaCdMotivo() Then
                Exit Function
            End If

            ValidaCampos = True
        Catch ex As Exception
            ExibeException(Nothing)
            ValidaCampos = False
        End Try
    End Function


    ''' <summary>
    ''' Checks, in this order, that the warehouse is not under inventory, is registered, is not a
    ''' transfer warehouse, and is open to the current user. An empty field fails without a message,
    ''' and a code too large for CShort raises an error that ends in the Catch with False.
    ''' </summary>
    Private Function ValidaCdAlmoxarifado() As Boolean
        Dim retorno As Boolean = False
        Try
            'Se o Almoxarifado não estiver Preenchido
            If (Not supCampoPreenchido(mskcdAlmoxarifado)) Then
                Exit Function
            End If

            If funAlmoxEmInventario(CShort(mskcdAlmoxarifado.Text)) Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            'Redireciona a descrição do Almoxarifado
            mskcdAlmoxarifado.Description = funProcuraDsAlmoxarifado(CShort(mskcdAlmoxarifado.Text))
            ' An empty description from funProcuraDsAlmoxarifado means the code is not registered.
            If mskcdAlmoxarifado.Description = "" Then
                supSMsgBox("Almoxarifado não cadastrado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If funAlmoxarifadoTransferencia(CShort(mskcdAlmoxarifado.Text), True) Then
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If

            If Not funPermissaoAlmoxarifado(CShort(mskcdAlmoxarifado.Text)) Then
                supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdAlmoxarifado)
                Exit Function
            End If
            retorno = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' supValidaCampo gates every Leave handler here. When the warehouse is accepted it is locked,
    ''' and the movement date is prefilled with the date returned for that warehouse.
    ''' </summary>
    Public Sub mskcdAlmoxarifado_Leave()

        Try
            If Not supValidaCampo(mskcdAlmoxarifado) Then Exit Sub

            If Not ValidaCdAlmoxarifado() Then Exit Sub

            mskcdAlmoxarifado.Enabled = False 'Desabilita o campo Almoxarifado

            'Pega a data de Movimento
            mskdtMovimento.Text = funProcuraDtMovimento(CShort(mskcdAlmoxarifado.Text))

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' A blank supplier returns False without a message. A supplier with no name is reported as not
    ''' registered. For a known supplier, ValidaFornecedor runs on the field, but the function
    ''' returns True whatever that call does to it.
    ''' </summary>
    Private Function ValidaCdFornecedor() As Boolean
        ValidaCdFornecedor = False
        If supCampoPreenchido(mskcdFornecedor) Then

            'Redireciona a descrição do Fornecedor
            mskcdFornecedor.Description = funProcuraNmFornecedor(CInt(mskcdFornecedor.Text))

            If String.IsNullOrWhiteSpace(mskcdFornecedor.Description) Then
                supSMsgBox("Fornecedor não cadastrado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdFornecedor)
            Else
                clsCadastroCorporativoService.ValidaFornecedor(CInt(mskcdFornecedor.Text), mskcdFornecedor)
                ValidaCdFornecedor = True
            End If
        End If
    End Function

    ''' <summary>
    ''' When the supplier is accepted the field is locked. Errors are shown through ExibeException,
    ''' unlike the other handlers, which use supSMsgBox.
    ''' </summary>
    Public Sub mskcdFornecedor_Leave()

        Try
            If Not supValidaCampo(mskcdFornecedor) Then Exit Sub

            If Not ValidaCdFornecedor() Then Exit Sub

            mskcdFornecedor.Enabled = False 'Desabilita o campo Fornecedor

        Catch
            ExibeException(Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enter, or reaching 14 characters, moves to the next field. A full-length code therefore goes
    ''' to Leave validation without a keystroke.
    ''' </summary>
    Public Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short)

        Try

            If KeyAscii = vbKeyReturn Then
                SendKeys("{TAB}", False)
            End If

            If Len(mskcdMaterial.Text) = 14 Then
                SendKeys("{TAB}", False)
            End If
        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The order of the calls matters. ValidaNrSerie reopens snpMovimento on the whole invoice and
    ''' sets locAplicacao, ValidaCdMaterial narrows snpMovimento to the material and sets
    ''' locsldQuantidade, and ValidaQtdeMaterial reads both.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean

        ValidaCamposMaterial = False

        Try

            If Not ValidaNrNota() Then Exit Function

            If Not ValidaNrSerie() Then Exit Function

            If Not ValidaCdMaterial(False) Then Exit Function

            If Not ValidaQtdeMaterial() Then Exit Function

            ValidaCamposMaterial = True

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Function
    ''' <summary>
    ''' Checks that the material belongs to the chosen invoice and still has a balance to return.
    ''' When parSaidaCampo is True it also fills the description, unit, cost and a suggested
    ''' quantity. On success it leaves snpMovimento on this material's invoice row.
    ''' </summary>
    Private Function ValidaCdMaterial(ByVal parSaidaCampo As Boolean) As Boolean

        Dim sql As New System.Text.StringBuilder


        ValidaCdMaterial = False

        Try

            If Not supCampoPreenchido(mskcdMaterial) Then
                Exit Function
            End If

            ' A code longer than six characters, or not numeric, is treated as a manufacturer
            ' code. If funProcuraCdMaterialFabrica finds it, the field is replaced by the internal
            ' code; otherwise the material is rejected.
            If Len(mskcdMaterial.Text) > 6 Or Not IsNumeric6(mskcdMaterial.Text) Then
                Dim codigoMaterialFabricante As String = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 0)

                If Not String.IsNullOrWhiteSpace(codigoMaterialFabricante) Then
                    mskcdMaterial.Text = codigoMaterialFabricante
                Else
                    supSMsgBox("Produto não cadastrado.", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
            End If

            If Not funVerificaMaterial(CInt(mskcdMaterial.Text)) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            ' The reused StringBuilder is cleared before each query. Its AppendLine overload takes
            ' a format placeholder.
            sql.Clear()
            sql.AppendLine("SELECT *")
            sql.AppendLine("  FROM Movimento")
            sql.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            sql.AppendLine("   AND cdMaterial = {0}", mskcdMaterial.Text)
            sql.AppendLine("   AND cdOperacao = 7")
            sql.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False))
            sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.fugAjustaStr, False))
            sql.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)

            ' This call reopens the shared snpMovimento. ValidaQtdeMaterial later reads
            ' qtdeComprada and qtdeDevolvida from the row opened here.
            If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            If snpMovimento.EOF Then
                supSMsgBox("Produto não cadastrado na nota fiscal.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            If parSaidaCampo Then
                'Obtem a Descrição do Produto
                mskcdMaterial.Description = funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0)

                txtsgUnidade.Text = funProcuraSgUnidadeMedidaMaterial(CInt(mskcdMaterial.Text))
                txtvlCustoItem.Text = Format6(snpMovimento("vlCustoItem").Value, "0.0000", 0, 0)

                ' The suggested quantity is bought minus already returned: 10 bought and 4
                ' returned gives 6.
                txtqtdeMaterial.Text = (CDec(snpMovimento("qtdeComprada").Value) - CDec(snpMovimento("qtdeDevolvida").Value))
            End If

            ' For a normal invoice, the balance is the warehouse stock of the material. When
            ' glbDtAnterior is set it is the stock as of the movement date, otherwise the current
            ' stock.
            If Not locAplicacao Then
                If glbDtAnterior Then
                    locsldQuantidade = Format6(funProcuraQtdeSaldoData(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), CStr(CDate6(mskdtMovimento.FormattedText)), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.DuasCasasDecimais), 0, 0)
                Else
                    locsldQuantidade = Format6(funProcuraQtdeSaldo(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text)), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.DuasCasasDecimais), 0, 0)
                End If


            Else
                ' For an immediate-application invoice, the balance comes from the invoice's own
                ' movements: qtdeEntrada minus qtdeSaida summed over its operation 7 and 4 rows.
                ' One row entering 10 and one leaving 3 give 7.
                locsldQuantidade = 0
                ' Procura o Material que possuem saldo de quantidade para a devolução
                sql.Clear()
                sql.AppendLine("SELECT SUM(qtdeEntrada-qtdeSaida)")
                sql.AppendLine("  FROM Movimento")
                sql.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                sql.AppendLine("   AND cdMaterial = {0}", mskcdMaterial.Text)
                sql.AppendLine("   AND nrNota = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False))
                sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.fugAjustaStr, False))
                sql.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)
                sql.AppendLine("   AND cdOperacao IN (7,4)")

                Dim rs As DAORecordset
                If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                    supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If
                Try
                    ' If the query returns no row, the balance stays at the 0 set above.
                    If rs.EOF = False Then
                        locsldQuantidade = rs.Item(0).Value
                    End If

                Finally
                    rs.Close()
                End Try
            End If

            ' Only a balance of exactly zero is rejected here. ValidaQtdeMaterial later limits the
            ' quantity to this balance.
            If locsldQuantidade = 0 Then
                supSMsgBox("Não existe mais saldo a devolver para este material.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            ValidaCdMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function
    ''' <summary>
    ''' Validates the material as focus leaves the field, then merges the material's stock locations
    ''' into locMaterialLocalFisico so the location window can offer them. Nothing is checked when
    ''' focus goes to the button bar or back into the grid, or when no invoice number has been
    ''' entered yet.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()

        Try
            ' Se o foco estiver no botão sair
            If Me.Form.ActiveControl6 Is sbbButtonBar Then
                Exit Sub
            End If

            ' Se o foco esta no grid e o usúario usar a Shift + tab
            If Me.Form.ActiveControl6 Is trgMaterial Then
                Exit Sub
            End If

            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(msknrNota) Then
                Exit Sub
            End If

            If Not ValidaCdMaterial(True) Then Exit Sub


            glbSQL = "SELECT * FROM SaldoLocalFisico" & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpSaldoLocalFisico) Then
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If

            ' Each SaldoLocalFisico row is added only if no entry already has the same warehouse,
            ' material and location. Selecting the same material again therefore does not
            ' duplicate its locations.
            Do Until snpSaldoLocalFisico.EOF
                Dim locAchei As Boolean
                locAchei = False
                For locIndice = 1 To UBound(locMaterialLocalFisico)
                    ' The loop keeps scanning after a match. locAchei only records that at least
                    ' one entry matched.
                    If (locMaterialLocalFisico(locIndice).cdAlmoxarifado = Val(mskcdAlmoxarifado.Text)) And (locMaterialLocalFisico(locIndice).cdMaterial = Val(mskcdMaterial.Text)) And (Val(locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido) = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value) Then
                        locAchei = True
                    End If
                Next

                If locAchei = False Then
                    ' The new entry starts with zero typed and previous quantities and carries the
                    ' stock balance of that location.
                    ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)

                    'Se o código não for igual Preenche o Array com o código do material 
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text

                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = mskcdMaterial.Text

                    'Preenche com o codigo Local Físico do Material 
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = snpSaldoLocalFisico("cdLocalFisicoReduzido").Value
                    'Preenche com a descrição doLocal Físico do Material 
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = funProcuraDsLocalFisico(snpSaldoLocalFisico("cdLocalFisicoReduzido").Value)
                    'Preenche o Array Geral para Salvar as Quantidade de Saldo
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = snpSaldoLocalFisico("sldQuantidade").Value
                    'Preenche com a quantidade material 
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.DuasCasasDecimais), 0, 0)

                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.DuasCasasDecimais), 0, 0)
                End If

                snpSaldoLocalFisico.MoveNext()
            Loop

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' A blank reason returns False without a message. A filled reason must have a description, or
    ''' it is rejected and focus goes back to the field.
    ''' </summary>
    Private Function ValidaCdMotivo() As Boolean
        ValidaCdMotivo = False

        Try
            If supCampoPreenchido(mskcdMotivo) Then

                'Redireciona a descrição do Motivo
                mskcdMotivo.Description = funProcuraDsMotivo(CInt(mskcdMotivo.Text))
                If String.IsNullOrWhiteSpace(mskcdMotivo.Description) Then
                    supSMsgBox("Motivo não cadastrado.", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskcdMotivo)
                    Exit Function
                End If

                ValidaCdMotivo = True
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Validates the reason on leaving the field; the result is ignored here, because the failing
    ''' check already showed its message and moved focus back.
    ''' </summary>
    Public Sub MskcdMotivo_Leave()

        Try
            If Not supValidaCampo(mskcdMotivo) Then Exit Sub

            Call ValidaCdMotivo()

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' On entering an empty issue date, it defaults to the movement date.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()

        Try

            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' DateDiff counts days from the issue date to the movement date, so a negative value means the
    ''' issue date is later. Issue on the 10th and movement on the 8th gives -2, which is rejected;
    ''' the same day gives 0, which passes.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean
        ValidaDtEmissao = False

        Try
            If supValidaData(mskdtEmissao, ByVal6(Null6)) Then

                'Testa se a data de Emissão é maior que a data de Movimento
                If DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                    supSMsgBox("Data de Emissão não pode ser maior que a data de movimento.", vbExclamation + vbOKOnly)
                    supVoltaCampo(mskdtEmissao)
                    Exit Function
                End If

                ValidaDtEmissao = True
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function
    ''' <summary>
    ''' The movement date is checked again first, because ValidaDtEmissao compares against it. When
    ''' the issue date passes, focus goes to the reason.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()

        Try
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub

            If Not supValidaData(mskdtMovimento, ByVal6(Null6)) Then Exit Sub

            If Not ValidaDtEmissao() Then Exit Sub

            supVoltaCampo((mskcdMotivo))

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' A valid date must not be later than today and must fall inside the warehouse's working
    ''' period. funDataMaior shows its own message.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        ValidaDtMovimento = False
        Try
            If supValidaData(mskdtMovimento, ByVal6(Null6)) Then

                'Se a Data que o usuário digitar for maior 
                'que a data atual exibe mensagem de erro
                If funDataMaior(mskdtMovimento) Then Exit Function

                'Verifica se a Data Movimento está Dentro do Período de Trabalho
                If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(mskdtMovimento.FormattedText)) Then
                    supVoltaCampo(mskdtMovimento)
                    Exit Function
                End If
                ValidaDtMovimento = True
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' When the movement date is accepted it is locked, and focus moves to the supplier.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()

        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub

            If Not ValidaDtMovimento() Then Exit Sub

            mskdtMovimento.Enabled = False

            supVoltaCampo(mskcdFornecedor)

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The only check is that the invoice number is filled. The real check of the invoice happens
    ''' in ValidaNrSerie.
    ''' </summary>
    Private Function ValidaNrNota() As Boolean

        ValidaNrNota = False

        Try


            If Not supCampoPreenchido(msknrNota) Then
                Exit Function
            End If


            ValidaNrNota = True

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Function
    ''' <summary>
    ''' Leaving the invoice number blank after at least one item is entered sends focus to the
    ''' button bar. This is how the user finishes entering items.
    ''' </summary>
    Public Sub msknrNota_Leave()

        Try

            If Not supValidaCampo(msknrNota) Then Exit Sub

            If (String.IsNullOrWhiteSpace(msknrNota.Text) And UBound(locMaterial) > 0) Then
                supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If


            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub

            If Not ValidaNrNota() Then Exit Sub

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Loads the clicked row back into the item fields. Leaving the quantity again updates that
    ''' same row, because txtqtdeMaterial_Leave matches on material, invoice and series. Index 0 is
    ''' ignored because locMaterial slot 0 holds no item.
    ''' </summary>
    Public Sub trgMaterial_Click()

        Try

            If trgMaterial.RowIndex = 0 Then
                Exit Sub
            End If

            mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
            mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial
            txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade

            txtqtdeMaterial.Text = locMaterial(trgMaterial.RowIndex).qtdeMaterial
            msknrNota.Text = locMaterial(trgMaterial.RowIndex).nrDocumento
            txtnrSerie.Text = locMaterial(trgMaterial.RowIndex).nrSerie
            mskdtNota.Text = locMaterial(trgMaterial.RowIndex).dtNota

            txtvlCustoItem.Text = locMaterial(trgMaterial.RowIndex).vlCustoItem

            supVoltaCampo(mskcdMaterial)

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' Serves each grid cell from locMaterial. Row maps directly to the array index, and columns 1
    ''' to 7 are material, name, unit, invoice, series, quantity and cost; any other column leaves
    ''' Value as it was.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        Try

            Select Case col

                Case 1
                    Value = Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).NmUnidade
                Case 4
                    Value = locMaterial(Row).nrDocumento
                Case 5
                    Value = locMaterial(Row).nrSerie
                Case 6
                    ' The quantity is shown through the global quantity mask with one decimal
                    ' place, and the cost with four decimals.
                    Value = Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.UmaCasaDecimal), 0, 0)
                Case 7
                    Value = Format6(locMaterial(Row).vlCustoItem, "0.0000", 0, 0)
            End Select

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' Delete removes the selected item: its lot entries are blanked, the later rows move up one
    ''' place, and the array shrinks by one. Enter loads the row into the fields for editing.
    ''' </summary>
    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = vbKeyDelete And UBound(locMaterial) > 0 Then

                'Tabela de Vencimentos
                If UBound(locMaterialVencimento) > 0 Then
                    ' Lot entries are matched on material code alone. They are blanked rather than
                    ' removed, so the indexes of the other entries do not change.
                    For locIndice = 1 To UBound(locMaterialVencimento)
                        If locMaterialVencimento(locIndice).cdMaterial = CInt(locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                            locMaterialVencimento(locIndice).cdMaterial = 0
                            locMaterialVencimento(locIndice).lote = ""
                            locMaterialVencimento(locIndice).dtValidade = ""
                            locMaterialVencimento(locIndice).qtdeMaterial = ""
                        End If
                    Next locIndice
                End If

                locMaterial(trgMaterial.RowIndex).cdMaterial = ""
                locMaterial(trgMaterial.RowIndex).nmMaterial = ""
                locMaterial(trgMaterial.RowIndex).NmUnidade = ""
                locMaterial(trgMaterial.RowIndex).qtdeMaterial = ""
                locMaterial(trgMaterial.RowIndex).nrDocumento = ""
                locMaterial(trgMaterial.RowIndex).nrSerie = ""
                locMaterial(trgMaterial.RowIndex).vlCustoItem = ""
                locMaterial(trgMaterial.RowIndex).dtNota = ""

                ' Every later row moves up one slot. Deleting row 2 of 3 copies row 3 into slot 2.
                For locIndice = trgMaterial.RowIndex To UBound(locMaterial) - 1
                    locMaterial(locIndice) = locMaterial(locIndice + 1).Clone()
                Next

                ' The last slot, now a duplicate, is dropped. In the example the array becomes 0
                ' to 2 and the grid shows two rows.
                RedimPreserve6(locMaterial, 0, UBound(locMaterial) - 1)

                trgMaterial.Rows = UBound(locMaterial)
                trgMaterial.Refresh(0)

                ' Every remaining row is redrawn because the indexes of the moved rows changed.
                For locIndice = 1 To trgMaterial.Rows
                    trgMaterial.Refresh(locIndice)
                Next locIndice

                trgMaterial.RowIndex = trgMaterial.Rows

                msknrNota.Clear()
                txtnrSerie.Clear()
                mskdtNota.Clear()
                mskcdMaterial.Clear()
                mskcdMaterial.Description = ""
                txtqtdeMaterial.Clear()
                txtvlCustoItem.Clear()


            ElseIf KeyCode = KeyCodeConstants.vbKeyReturn Then
                ' Enter copies the selected row into the fields and focuses the invoice number, so
                ' the row's invoice and material go through validation again.
                mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
                mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial
                txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade

                txtqtdeMaterial.Text = locMaterial(trgMaterial.RowIndex).qtdeMaterial
                msknrNota.Text = locMaterial(trgMaterial.RowIndex).nrDocumento
                txtnrSerie.Text = locMaterial(trgMaterial.RowIndex).nrSerie
                mskdtNota.Text = locMaterial(trgMaterial.RowIndex).dtNota
                txtvlCustoItem.Text = locMaterial(trgMaterial.RowIndex).vlCustoItem
                supVoltaCampo(msknrNota)
            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Normalises the return number, then looks for an existing return with that number, warehouse
    ''' and supplier among the operation-4 rows. If one exists, the screen switches to read-only
    ''' review: Estorna and Imprime are enabled, and the header, items and locations are loaded. A
    ''' blank number skips the lookup but still opens the item area.
    ''' </summary>
    Public Sub txtnrDevolucao_Leave()

        Dim snpItemNota  As DAORecordset
        Dim locContadorLocalFisico As Short
        Dim locAchei     As Boolean

        Try

            locAchei = False

            If Not supValidaCampo(txtnrDevolucao) Then
                Exit Sub
            End If

            ' When numbering is not general, a positive number without a slash gets a slash and
            ' the movement year appended; "15" becomes "15/" followed by that year. A text that
            ' Val reads as 0 is left untouched.
            If Not String.IsNullOrEmpty(txtnrDevolucao.Text) Then

                'Se o Parâmetro que informa que a Nota é contínua não estiver selecionado, 
                If Not glbinDevNotaGeral Then
                    'Testa se o usuário informou o ano e se sim, se foi informada "/"
                    If Val(txtnrDevolucao.Text) > 0 AndAlso InStr(txtnrDevolucao.Text, "/") = 0 Then
                        'Completa o Número do Documento com o Ano Corrente
                        txtnrDevolucao.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                    End If
                End If

                ' funConsisteCampoNumeracaoAno checks the number's format under the same
                ' general-numbering flag.
                If Not funConsisteCampoNumeracaoAno(txtnrDevolucao.Text, glbinDevNotaGeral) Then
                    supVoltaCampo(txtnrDevolucao)
                    Exit Sub
                End If

            End If


            If txtnrDevolucao.Text <> "" Then

                'Verifica a Nota de Devolução foi Cadastrada
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL &= " AND nrDocumento = """ & (supDuplicaAspas(txtnrDevolucao.Text)) & """"
                glbSQL &= " AND cdOperacao = 4"
                glbSQL &= " AND cdFornecedor = " & CStr(Val(mskcdFornecedor.Text))

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
                    supVoltaCampo(txtnrDevolucao)
                    Exit Sub
                End If


                ' An existing return cannot be edited, only reversed or printed, so Grava stays
                ' disabled.
                If snpMovimento.EOF = False Then

                    supSMsgBox("Nota de devolução já cadastrada. Não é permitida a alteração.", vbExclamation + vbOKOnly)
                    locAchei = True
                    sbbButtonBar.Buttons("Estorna").Enabled = True
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    sbbButtonBar.Buttons("Grava").Enabled = False

                    'Carrega Cabeçalho
                    mskdtMovimento.Text = snpMovimento("dtMovimento").Value
                    mskdtEmissao.Text = snpMovimento("dtEmissao").Value
                    mskcdMotivo.Text = snpMovimento("cdMotivo").Value
                    mskcdMotivo.Description = funProcuraDsMotivo(snpMovimento("cdMotivo").Value)
                    mskcdFornecedor.Text = snpMovimento("cdFornecedor").Value
                    mskcdFornecedor.Description = funProcuranmFantasia(snpMovimento("cdFornecedor").Value)

                    ' Both counters start at 0 and step together with the ReDim Preserve calls
                    ' below. The entries line up with the new slots only when locMaterial and
                    ' locMaterialLocalFisico start with just slot 0, as Limpa leaves them.
                    locIndice = 0
                    locContadorLocalFisico = 0
                    Do While Not snpMovimento.EOF

                        ' For each movement row, the invoice's issue date is read from NotaFiscal
                        ' to fill the item's note date.
                        glbSQL = "SELECT dtEmissao FROM NotaFiscal WHERE cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
                        glbSQL &= " AND NrNota = """ & supDuplicaAspas(snpMovimento("nrnota").Value) & """"
                        ' A blank series on the movement row is searched as a single space, the
                        ' form in which series values are stored.
                        glbSQL &= " AND nrSerie = """ & supDuplicaAspas(If(snpMovimento("nrSerie").Value = "", " ", snpMovimento("nrSerie").Value)) & """"
                        glbSQL &= " AND cdFornecedor = " & snpMovimento("cdFornecedor").Value


                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpItemNota) Then
                            supVoltaCampo(txtnrDevolucao)
                            Exit Sub
                        End If

                        'Carrega o Grid
                        locIndice += 1

                        RedimPreserve6(locMaterial, 0, UBound(locMaterial) + 1)

                        'Código Material
                        locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                        'Nome do Material
                        locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento("cdMaterial").Value, 1)
                        'Sigla do Material
                        locMaterial(locIndice).NmUnidade = funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value)

                        'Quantidade Requisitada
                        locMaterial(locIndice).qtdeMaterial = snpMovimento("qtdeDevolvida").Value

                        locMaterial(locIndice).nrDocumento = snpMovimento("nrnota").Value
                        locMaterial(locIndice).nrSerie = snpMovimento("nrSerie").Value

                        locMaterial(locIndice).vlCustoItem = funConverteDecimal(snpMovimento("vlCustoItem").Value)
                        locMaterial(locIndice).inAplicacao = snpMovimento("inAplicacaoImediata").Value
                        locMaterial(locIndice).cdClassificacao = funProcuraClassificacaoMaterial(snpMovimento("cdMaterial").Value)
                        locMaterial(locIndice).dtNota = snpItemNota("dtEmissao").Value

                        snpItemNota.Close()

                        ' The locations of this return row are found through its nrLancamento.
                        ' qtdeSaida fills both the typed and the previous quantity, so the later
                        ' balance check sees no change until the user edits it.
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL &= " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                        glbSQL &= " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimentoLocalFisico) Then
                            supVoltaCampo(txtnrDevolucao)
                            Exit Sub
                        End If

                        Do Until snpMovimentoLocalFisico.EOF
                            locContadorLocalFisico = locContadorLocalFisico + 1

                            ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                            locMaterialLocalFisico(locContadorLocalFisico).cdAlmoxarifado = mskcdAlmoxarifado.Text
                            locMaterialLocalFisico(locContadorLocalFisico).cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
                            locMaterialLocalFisico(locContadorLocalFisico).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            locMaterialLocalFisico(locContadorLocalFisico).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                            locMaterialLocalFisico(locContadorLocalFisico).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                            locMaterialLocalFisico(locContadorLocalFisico).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                            locMaterialLocalFisico(locContadorLocalFisico).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value

                            snpMovimentoLocalFisico.MoveNext()

                        Loop

                        snpMovimentoLocalFisico.Close()

                        snpMovimento.MoveNext()
                    Loop

                    ' The grid shows the loaded items but is disabled, so rows cannot be clicked
                    ' or deleted in review mode.
                    trgMaterial.Rows = UBound(locMaterial)

                    trgMaterial.Refresh(0)
                    trgMaterial.RowIndex = UBound(locMaterial)
                    trgMaterial.Enabled = False

                End If

            End If

            ' The item area opens whether or not an existing return was found, and the return
            ' number is then locked.
            picResto.Enabled = True

            'Desabilita o campo de Número Nota De Devolução
            txtnrDevolucao.Enabled = False

            ' For an existing return every item field is locked. Only the header's reverse and
            ' print actions remain.
            If locAchei Then
                mskdtEmissao.Enabled = False
                mskcdMotivo.Enabled = False
                msknrNota.Enabled = False
                txtnrSerie.Enabled = False
                mskcdMaterial.Enabled = False
                txtqtdeMaterial.Enabled = False

            End If

            txtnrDevolucaoEntrega.Enabled = False

            mskdtNota.Enabled = False

            txtsgUnidade.Enabled = False
            txtvlCustoItem.Enabled = False

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ' Aqui verifica a Nota de Devolução da Requisição
    Public Sub txtnrDevolucaoEntrega_Enter()

        Try

            'Se o Campo Nota de Devolução da Requisição não estiver preenchido
            'Gera a Próxima Nota de Devolução da Requisição
            If String.IsNullOrEmpty(txtnrDevolucaoEntrega.Text) Then

                ' A blank field gets the next requisition return number for this warehouse and
                ' movement date. The slash and year are appended only when requisition returns are
                ' not numbered generally.
                txtnrDevolucaoEntrega.Text = funProximaDevRequisicao2(CShort(mskcdAlmoxarifado.Text), CDate(Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0)))
                If (glbinDevRequisicaoGeral = False) Then
                    'Completa o Número do Documento com o Ano Corrente
                    txtnrDevolucaoEntrega.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
                End If

            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Rejects a requisition return number already used by an operation-3 movement of another
    ''' requisition. The requisition being excluded comes from the current row of the shared
    ''' snpMovimento, so it depends on which query last filled that recordset.
    ''' </summary>
    Public Sub txtnrDevolucaoEntrega_Leave()

        Dim snpDevolucaoRequisicao As DAORecordset

        Try

            If Not supValidaCampo(txtnrDevolucaoEntrega) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(txtnrDevolucaoEntrega) Then
                Exit Sub
            End If

            'Verifica a Nota de Devolução da Requisição foi Cadastrada
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL &= " AND cdOperacao = 3 "
            glbSQL &= " AND nrDocumento = """ & supDuplicaAspas(txtnrDevolucaoEntrega.Text) & """"
            glbSQL &= " AND nrRequisicao <> " & fugAjustaCampoSQL(snpMovimento("nrRequisicao").Value, enuContainerDataType.fugAjustaStr, False)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpDevolucaoRequisicao) Then
                supVoltaCampo(txtnrDevolucaoEntrega)
                Exit Sub
            End If

            ' The duplicate check closes its recordset before the message. Focus goes back to the
            ' field so another number can be entered.
            If snpDevolucaoRequisicao.EOF = False Then

                snpDevolucaoRequisicao.Close()

                supSMsgBox("Devolução de requisição já cadastrada.", vbExclamation + vbOKOnly)

                supVoltaCampo(txtnrDevolucaoEntrega)

                Exit Sub

            End If

            snpDevolucaoRequisicao.Close()

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the invoices of this warehouse and supplier, narrowed to the typed number if one is
    ''' present, through lookup 26.
    ''' </summary>
    Public Sub txtnrSerie_ButtonClick()

        Try

            glbSQL = "SELECT nrNota, nrSerie, dtEmissao, nmFantasia"
            glbSQL &= " FROM NotaFiscal, Fornecedor"
            glbSQL &= " WHERE NotaFiscal.cdFornecedor = Fornecedor.cdFornecedor "
            glbSQL &= " AND cdAlmoxarifado = " & CStr(Val(mskcdAlmoxarifado.Text))
            glbSQL &= " AND NotaFiscal.cdFornecedor =  " & CStr(Val(mskcdFornecedor.Text))

            If msknrNota.Text <> "" Then
                glbSQL &= " AND NotaFiscal.nrNota = " & fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False)
            End If

            glbSQL &= " ORDER BY nrNota, nrSerie "

            funConsultaTabela(26, "", False)

            supVoltaCampo(txtnrSerie)

            If glbItemSelect <> "" Then
                ' supRetiraRetorno is called twice. Its first result goes to the invoice number
                ' and its second to the series.
                msknrNota.Text = supRetiraRetorno()
                txtnrSerie.Text = supRetiraRetorno()
                glbItemSelect = Null6
                SendKeys("{TAB}", False)
            End If


        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrSerie_KeyPress(ByRef KeyAscii As Short)


        Try
            ' Series letters are forced to upper case as they are typed, so values match the
            ' stored series.
            KeyAscii = Asc(UCase(Chr6(KeyAscii)))

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts an invoice and series only if the NotaFiscal row exists, has been checked in, is not
    ''' a donation, and is not dated after the return's issue date. It then opens the invoice's
    ''' operation-7 rows to set locAplicacao and apply the rule that one return cannot mix
    ''' immediate-application and normal invoices.
    ''' </summary>
    Private Function ValidaNrSerie() As Boolean

        Dim sql As New StringBuilder

        Dim snpItem              As DAORecordset

        ValidaNrSerie = False

        Try

            ' An empty series is stored as a single space so that every later query compares the
            ' same value.
            If String.IsNullOrEmpty(txtnrSerie.Text) Then
                txtnrSerie.Text = " "
            End If

            sql.Clear()
            sql.AppendLine("SELECT *")
            sql.AppendLine("  FROM NotaFiscal")
            sql.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            sql.AppendLine("   AND NrNota = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False))
            sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.fugAjustaStr, False))
            sql.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)

            If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpItem) Then
                supVoltaCampo(txtnrSerie)
                Exit Function
            End If

            Try

                If snpItem.EOF Then
                    supSMsgBox("Nota não cadastrada.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtnrSerie)
                    Exit Function
                End If

                If msknrNota.Text <> "" Then
                    If Not funNotaConferida(CInt(mskcdFornecedor.Text), msknrNota.Text, txtnrSerie.Text, CInt(mskcdAlmoxarifado.Text)) Then
                        supSMsgBox("A nota encontra-se em conferência. A Devolução da nota só poderá ser efetuada depois da conferência.", vbExclamation + vbOKOnly)
                        msknrNota.Clear()
                        txtnrSerie.Clear()
                        supVoltaCampo(msknrNota)
                        Exit Function
                    End If
                End If

                ' For a donation, the number and series are re-enabled in case an earlier
                ' immediate-application item locked them, and focus returns to the number.
                If snpItem("inDoacao").Value = True Then
                    supSMsgBox("Esta nota refere-se a uma doação.", vbExclamation + vbOKOnly)
                    msknrNota.Enabled = True
                    txtnrSerie.Enabled = True
                    supVoltaCampo(msknrNota)
                    Exit Function
                End If

                ' DateDiff counts days from the return's issue date to the invoice date, so a
                ' positive value means the invoice is later. An invoice on the 12th against a
                ' return issued on the 10th gives 2 and is rejected.
                If DateDiff6("d", mskdtEmissao.FormattedText, snpItem("dtEmissao").Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                    supSMsgBox("Data de emissão da devolução não pode ser menor que a data da nota.", vbExclamation + vbOKOnly)
                    supVoltaCampo(msknrNota)
                    Exit Function
                End If

                mskdtNota.Text = snpItem("dtEmissao").Value

            Finally
                ' The Finally closes the NotaFiscal query even when one of the checks above exits
                ' early.
                snpItem.Close()
            End Try

            'Verifica se a Nota de Saída foi Cadastrada
            sql.Clear()
            sql.AppendLine("SELECT *")
            sql.AppendLine("  FROM Movimento")
            sql.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            sql.AppendLine("   AND cdOperacao = 7")
            sql.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False))
            sql.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.fugAjustaStr, False))
            sql.AppendLine("   AND cdFornecedor = {0}", mskcdFornecedor.Text)

            ' The shared snpMovimento is reopened on all operation-7 rows of the invoice. Its
            ' first row decides locAplicacao, and ValidaCdMaterial narrows it to one material
            ' afterwards.
            If Not supCreateRecordset(sql.ToString(), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
                supVoltaCampo(txtnrSerie)
                Exit Function
            End If

            If snpMovimento.EOF = False Then

                locAplicacao = snpMovimento("inAplicacaoImediata").Value

                If locAplicacao Then

                    ' An immediate-application invoice is accepted as the first item, or again for
                    ' items of that same invoice. The first item locks invoice and series, so every
                    ' item comes from it, and enables the requisition return number.
                    If UBound(locMaterial) = 0 Then
                        txtnrDevolucaoEntrega.Enabled = True
                        msknrNota.Enabled = False
                        txtnrSerie.Enabled = False
                        'Libera a Nota de Devolução para as Aplicações Imediatas.
                        supVoltaCampo(txtnrDevolucaoEntrega)
                        ValidaNrSerie = True
                        Exit Function
                    ElseIf locMaterial(1).inAplicacao <> 0 And locMaterial(1).nrDocumento = msknrNota.Text And Trim(locMaterial(1).nrSerie) = Trim(txtnrSerie.Text) Then
                        ValidaNrSerie = True
                        Exit Function
                    Else
                        supSMsgBox("Não é possível misturar Notas com e" & vbCr & "sem aplicação imediata na mesma devolução.", vbExclamation + vbOKOnly)
                        supVoltaCampo(msknrNota)
                        Exit Function
                    End If
                Else
                    ' A normal invoice as the first item clears and disables the requisition
                    ' return number. A normal invoice added after the first item falls through to
                    ' the True at the end.
                    If UBound(locMaterial) = 0 Then
                        txtnrDevolucaoEntrega.Enabled = False
                        txtnrDevolucaoEntrega.Clear()
                        ValidaNrSerie = True
                        Exit Function
                    End If
                End If

            Else
                supSMsgBox("Movimento de nota fiscal não encontrado.", vbExclamation + vbOKOnly)
                supVoltaCampo(msknrNota)
                Exit Function

            End If

            ValidaNrSerie = True

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try


    End Function
    ''' <summary>
    ''' The supplier, invoice number and a valid issue date must all be present first, because
    ''' ValidaNrSerie queries by supplier and compares the invoice date with the issue date. A blank
    ''' invoice number with items already entered goes to the button bar instead.
    ''' </summary>
    Public Sub txtnrSerie_Leave()

        Try

            If Not supValidaCampo(txtnrSerie) Then Exit Sub

            If (String.IsNullOrWhiteSpace(msknrNota.Text) And UBound(locMaterial) > 0) Then
                supVoltaCampo(sbbButtonBar)
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub

            If Not supCampoPreenchido(msknrNota) Then Exit Sub

            If Not supValidaData(mskdtEmissao, ByVal6(Null6)) Then Exit Sub

            If Not ValidaNrSerie() Then Exit Sub

            ' In review or reversal mode, validating a series must not enable saving.
            If sbbButtonBar.Buttons("Estorna").Enabled Then sbbButtonBar.Buttons("Grava").Enabled = False


        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The typed quantity must be positive and within two limits: bought minus already returned,
    ''' read from the row ValidaCdMaterial left in snpMovimento, and locsldQuantidade. With 10
    ''' bought, 4 returned and a balance of 5, typing 6 passes the first limit and fails the second.
    ''' </summary>
    Private Function ValidaQtdeMaterial() As Boolean
        ValidaQtdeMaterial = False

        Try
            If supNumericoPreenchido(txtqtdeMaterial, False) Then
                'Testa se a quantidade Devolvida é Maior que a Quantidade Recebida
                If TryParseDecimal(txtqtdeMaterial.Text, 0) > (CDec(snpMovimento("qtdeComprada").Value) - CDec(snpMovimento("qtdeDevolvida").Value)) Then
                    supSMsgBox("Quantidade devolvida é maior que a comprada.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtqtdeMaterial)
                    Exit Function
                End If

                'Testa se o campo de Quantidade está preenchido ou se o campo está Zerado 
                If TryParseDecimal(txtqtdeMaterial.Text, 0) > locsldQuantidade Then
                    supSMsgBox("Não existe saldo para a devolução Do Produto.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtqtdeMaterial)
                    Exit Function
                End If

                ValidaQtdeMaterial = True
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Completes one item. It validates the item fields, gathers lots through the lot window if the
    ''' material uses lots, gathers physical locations for normal invoices, checks that no later
    ''' location balance turns negative, and then updates the matching grid row or appends a new
    ''' one.
    ''' </summary>
    Public Sub txtqtdeMaterial_Leave()

        Dim snpItem As DAORecordset

        Try

            ' Se o foco estiver no botão limpa
            If GetKeyState(KeyCodeConstants.vbKeyTab) < 0 And GetKeyState(KeyCodeConstants.vbKeyShift) < 0 Then
                ' Shift+Tab held while leaving skips validation so the user can move back without
                ' being blocked.
                Exit Sub
            End If

            If Not supValidaCampo(txtqtdeMaterial) Then
                Exit Sub
            End If

            ' ValidaCamposMaterial reloads snpMovimento and locsldQuantidade for this material
            ' before anything below uses them.
            If Not ValidaCamposMaterial() Then Exit Sub

            ' Used below both as a truth test for location control and as an argument to the lot
            ' window.
            Dim cdLocalFisicoReduzido As Short = funProcurainLocalFisico(mskcdMaterial.Text)
            Dim inVencimento As Short = funProcurainVencimento(mskcdMaterial.Text)

            If Not inVencimento = 0 Then
                'Preenche a mascara com o Parametro BD, conforme solicitado em 30/05/2010 
                glbinControleVenc = True

                ' Lot-location data for the material is set up with operation 1 before the lot
                ' window opens.
                If Not funOperacaoMatrizLoteLocal(1, CInt(mskcdMaterial.Text), locLoteLocal) Then Exit Sub

                ' Limpar o Array
                ReDim glbLoteMaterial(0)
                ' Copy of the lot entries as they are now, restored if the lot window is
                ' cancelled.
                Dim locLotesAnteriores() As glbTabMaterial = VB6Support.CloneArray6(locMaterialVencimento)
                ' The entries already held for this material move into glbLoteMaterial for the
                ' window to show. They are blanked here and re-appended after the window, so
                ' editing an item replaces its lots instead of duplicating them.
                For locIndice = 1 To UBound(locMaterialVencimento)
                    If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text Then
                        ' Preenche o Array Global com o Código
                        ReDim Preserve glbLoteMaterial(UBound(glbLoteMaterial) + 1)
                        'Preenche o Array geral de Lotes com os nrLote
                        glbLoteMaterial(UBound(glbLoteMaterial)).lote = locMaterialVencimento(locIndice).lote
                        'Preenche o Array Geral de Lotes com as dtValidade
                        glbLoteMaterial(UBound(glbLoteMaterial)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                        'Preenche o Array Geral de Lotes com a Quantidade 
                        glbLoteMaterial(UBound(glbLoteMaterial)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial
                        'Zera o Array 
                        locMaterialVencimento(locIndice).cdMaterial = 0
                        locMaterialVencimento(locIndice).lote = ""
                        locMaterialVencimento(locIndice).dtValidade = ""
                        locMaterialVencimento(locIndice).qtdeMaterial = ""
                    End If
                Next

                'Nao estava carregando os lotes e as validades quando 
                'estava cancelando uma entrada que possui Nota de Devolução efetuadas.
                ' Utiliza a variavel do controle Estorna
                If sbbButtonBar.Buttons("Estorna").Enabled And UBound(glbLoteMaterial) = 0 Then

                    ' In reversal mode, when no lots are held yet, the lots are loaded from the
                    ' invoice entry's MovimentoVencimento rows with zero quantities, and the
                    ' lot-location pairs through funCarregaMovimentoLoteLocal.
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL &= " AND cdMaterial = " & mskcdMaterial.Text
                    glbSQL &= " AND cdOperacao = 7"
                    glbSQL &= " AND nrDocumento = " & fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False)
                    glbSQL &= " AND nrSerie = " & fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.fugAjustaStr, False)
                    glbSQL &= " AND cdFornecedor = " & CStr(Val(mskcdFornecedor.Text))

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtqtdeMaterial)
                        Exit Sub
                    End If


                    If snpMovimento.EOF = False Then
                        ' The invoice entry's number is kept in the field because
                        ' funPreContabilizacao needs it later.
                        locnrLancamento = snpMovimento("nrLancamento").Value

                        'Carrega o Tabela Global do Vencimento com cada nrLote e dtValidade
                        glbSQL = "SELECT nrLote, dtValidade FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL &= " AND cdMaterial = " & mskcdMaterial.Text
                        glbSQL &= " AND nrLancamento = " & locnrLancamento

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimentoVencimento) Then
                            supVoltaCampo(txtqtdeMaterial)
                            Exit Sub
                        End If

                        If snpMovimentoVencimento.EOF = False Then
                            ' Limpar o Array
                            ReDim glbLoteMaterial(0)

                            locIndice = 0
                            Do While Not snpMovimentoVencimento.EOF
                                locIndice = locIndice + 1
                                ReDim Preserve glbLoteMaterial(UBound(glbLoteMaterial) + 1)

                                'Preenche o Array geral de Lotes com os nrLote
                                glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                                'Preenche o Array Geral de Lotes com as dtValidade
                                glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                                'Preenche o Array Geral de Lotes com a Quantidade 
                                glbLoteMaterial(locIndice).qtdeMaterial = 0

                                snpMovimentoVencimento.MoveNext()

                            Loop

                            snpMovimentoVencimento.Close()

                        End If

                    End If

                    If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, CStr(locnrLancamento), glbLoteLocal) Then Exit Sub

                End If

                ' The lot window reads its context from glbParametro as fields joined by "@":
                ' warehouse, material, 7, invoice, series and 4, as in "1@250@7@123@A@4".
                glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@7@" & msknrNota.Text & "@" & txtnrSerie.Text & "@4"
                glbdtMovimento = Nothing
                ' Cancelling restores the earlier lot entries, runs operation 0 on the
                ' lot-location data, and keeps focus on the quantity.
                If Not funChamaJanelaVencimento("DEVOLUCAO NOTA", "SAIDA", mskdtMovimento.FormattedText, txtqtdeMaterial.Text, cdLocalFisicoReduzido, False) Then
                    locMaterialVencimento = locLotesAnteriores
                    Call funOperacaoMatrizLoteLocal(0, CInt(mskcdMaterial.Text), locLoteLocal)
                    supVoltaCampo(txtqtdeMaterial)
                    Exit Sub
                End If

                If Not funOperacaoMatrizLoteLocal(0, CInt(mskcdMaterial.Text), locLoteLocal) Then Exit Sub

                ' Lots confirmed in the window are appended for this material, tagged with the
                ' warehouse and material code.
                For locIndice = 1 To UBound(glbLoteMaterial)
                    ReDim Preserve locMaterialVencimento(UBound(locMaterialVencimento) + 1)
                    locMaterialVencimento(UBound(locMaterialVencimento)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialVencimento(UBound(locMaterialVencimento)).cdMaterial = mskcdMaterial.Text
                    locMaterialVencimento(UBound(locMaterialVencimento)).lote = glbLoteMaterial(locIndice).lote
                    locMaterialVencimento(UBound(locMaterialVencimento)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                    locMaterialVencimento(UBound(locMaterialVencimento)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial

                Next locIndice
            End If

            ' Physical locations are handled only for normal invoices. Immediate-application items
            ' skip this whole block.
            If locAplicacao = 0 Then
                If cdLocalFisicoReduzido Then

                    ReDim glbLocalFisico(0)

                    ' The same move-out-and-blank step as for lots, so the window starts from this
                    ' material's current location entries.
                    For locIndice = 1 To UBound(locMaterialLocalFisico)
                        If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                            ' Preenche o Array Global com o Código
                            ReDim Preserve glbLocalFisico(UBound(glbLocalFisico) + 1)
                            'Preenche o Array Geral de Local com cdLocalFisicoReduzido
                            glbLocalFisico(UBound(glbLocalFisico)).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
                            'Preenche o Array Geral
                            glbLocalFisico(UBound(glbLocalFisico)).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
                            'Preenche o Array Geral
                            glbLocalFisico(UBound(glbLocalFisico)).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial

                            glbLocalFisico(UBound(glbLocalFisico)).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior

                            glbLocalFisico(UBound(glbLocalFisico)).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade
                            locMaterialLocalFisico(locIndice).cdMaterial = 0
                            locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                            locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                            locMaterialLocalFisico(locIndice).qtdeMaterial = ""

                            locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""

                            locMaterialLocalFisico(locIndice).sldQuantidade = ""
                        End If
                    Next locIndice

                    '21/10/2011 - Foi colocado o trecho abaixo, pois estava fazendo form 
                    'Indevido no caso como o Estorna, por padrão, o campo ja estava clicado, e 
                    'não mostrava a janela para que o usuário alterasse o Local Fisico ou Lote,
                    'fazendo com que os lançamentos contabeis e os saldos fossem 
                    'gerado errado, ou seja, a alteração inclusive de um customiza
                    'era permitido no Estorna de Movimentos.
                    If inVencimento Then
                        'Carrega o Array Global Material
                        If Not funMontaMatrizLocalFisico(CShort(mskcdAlmoxarifado.Text), CInt(mskcdMaterial.Text), glbLoteLocal, glbLocalFisico) Then Exit Sub

                    Else

                        ' A material without lots gets the modal location entry window.
                        Dim frm As clrDigitacaoLocalFisico
                        frm = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()

                        ' The location window gets the warehouse and material, with zeros for the
                        ' remaining "@" fields.
                        glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"

                        'incluido o teste se o estorna esta em condição de alteração de material no local fisico
                        'pois com o produto integrado com o contas a pagar esse form nexecuta de forma alguma
                        'preciso achar a forma de não executar dar um exit function e não o Form ao inves do chamar
                        'se ele for chamado direto parece ser um bug pq muda para o primeiro movimento do material quando deveria apresentar o ultimo criado
                        If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                            frm.txtTipo.Text = "ALTERAMATERIAL"
                        Else
                            frm.txtTipo.Text = "SAIDA"
                        End If

                        ' CDec raises an error on a non-numeric quantity. The error goes to the
                        ' Catch, and the window does not open.
                        frm.QtdeMaterial = CDec(txtqtdeMaterial.Text)

                        ' With no location entries held, the window is preloaded from the invoice
                        ' entry's MovimentoLocalFisico rows. qtdeSaida is used as both the typed
                        ' and the previous quantity.
                        If UBound(glbLocalFisico) = 0 Then

                            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL &= " AND cdMaterial = " & mskcdMaterial.Text
                            glbSQL &= " AND cdOperacao = 7"
                            glbSQL &= " AND nrDocumento = " & fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.fugAjustaStr, False)
                            glbSQL &= " AND nrSerie = " & fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.fugAjustaStr, False)
                            glbSQL &= " AND cdFornecedor = " & CStr(Val(mskcdFornecedor.Text))

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimento) Then
                                supVoltaCampo(txtqtdeMaterial)
                                Exit Sub
                            End If

                            If snpMovimento.EOF = False Then
                                locnrLancamento = snpMovimento("nrLancamento").Value

                                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                                glbSQL &= " AND cdMaterial = " & mskcdMaterial.Text
                                glbSQL &= " AND nrLancamento = " & locnrLancamento

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpMovimentoLocalFisico) Then
                                    supVoltaCampo(txtqtdeMaterial)
                                    Exit Sub
                                End If

                                If snpMovimentoLocalFisico.EOF = False Then
                                    ReDim glbLocalFisico(0)

                                    locIndice = 0

                                    Do While Not snpMovimentoLocalFisico.EOF
                                        locIndice += 1
                                        ReDim Preserve glbLocalFisico(UBound(glbLocalFisico) + 1)
                                        glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                        glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                        glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                        glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value
                                        glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                        snpMovimentoLocalFisico.MoveNext()
                                    Loop

                                    snpMovimentoLocalFisico.Close()

                                End If

                            End If

                        End If

                        ' After the modal window closes, glbParametro is cleared so a later window
                        ' does not pick up this context.
                        supAbreFormModal(frm, "", True)
                        glbParametro = ""
                    End If

                    ' For each chosen location, the query looks for a movement on or after the
                    ' movement date whose balance, shifted by previous minus new quantity, would
                    ' fall below zero. Previous 8 and new 3 give sldQuantidade - (5) < 0, so any
                    ' such row with a balance under 5 stops the item. Blank quantities count as 0.
                    For locIndice = 1 To UBound(glbLocalFisico)

                        ' The date is written as mm/dd/yyyy between # delimiters, the date literal
                        ' form used in these queries.
                        glbSQL = "SELECT cdLocalFisicoReduzido, dtMovimento " _
                         & " FROM MovimentoLocalFisico" _
                         & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text _
                         & " AND cdMaterial = " & mskcdMaterial.Text _
                         & " AND cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido _
                         & " AND dtMovimento >=#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#" _
                         & " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)" _
                         & " AND (sldQuantidade - (" & funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial))) & ")) < 0"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpItem) Then
                            supVoltaCampo(txtqtdeMaterial)
                            Exit Sub
                        End If
                        ' On failure, this location and all later ones go back into
                        ' locMaterialLocalFisico. The earlier ones were already appended in the
                        ' Else branch, so no location picked in the window is lost before focus
                        ' returns to the quantity.
                        If snpItem.EOF = False Then
                            supSMsgBox("Não é possível a gravação, pois o saldo do Produto " & vbCr & mskcdMaterial.Text & " - " & funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0) & vbCr & "no local físico " & snpItem("cdLocalFisicoReduzido").Value & " - " & funProcuraDsLocalFisico(snpItem("cdLocalFisicoReduzido").Value) & vbCr & "ficaria negativo em " & Format6(snpItem("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation + vbOKOnly)
                            snpItem.Close()
                            For locPendente As Integer = locIndice To UBound(glbLocalFisico)
                                ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = mskcdMaterial.Text
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = glbLocalFisico(locPendente).cdLocalFisicoReduzido
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = glbLocalFisico(locPendente).dsLocalFisico
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = glbLocalFisico(locPendente).qtdeMaterial
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = glbLocalFisico(locPendente).qtdeMaterialAnterior
                                locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = glbLocalFisico(locPendente).sldQuantidade
                            Next locPendente
                            supVoltaCampo(txtqtdeMaterial)
                            Exit Sub
                        Else
                            ' A location that passes the check is appended with its typed,
                            ' previous and balance quantities.
                            snpItem.Close()
                            ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = mskcdMaterial.Text
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior
                            locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade

                        End If
                    Next locIndice

                    'Se os Locais Físicos não estiverem selecionados
                Else
                    ' A material without location control gets a single entry at its default
                    ' location. The typed quantity is used as both the current and the previous
                    ' quantity, together with that location's stock balance.
                    ReDim Preserve locMaterialLocalFisico(UBound(locMaterialLocalFisico) + 1)
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdMaterial = mskcdMaterial.Text
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))

                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido)

                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterial = txtqtdeMaterial.Text
                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).qtdeMaterialAnterior = txtqtdeMaterial.Text

                    locMaterialLocalFisico(UBound(locMaterialLocalFisico)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(UBound(locMaterialLocalFisico)).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.UmaCasaDecimal), 0, 0)

                End If
            End If

            ' Looks for an existing row with the same material, invoice and series. Series are
            ' compared trimmed, so " " and "" count as equal.
            For locIndice = 1 To UBound(locMaterial)
                If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text And locMaterial(locIndice).nrDocumento = msknrNota.Text And Trim(locMaterial(locIndice).nrSerie) = Trim(txtnrSerie.Text) Then
                    ' Pode ser refazer do Alterar Material mesmo estorna apenas 
                    ' Porem esta solicitacao será gravar um ano anterior
                    If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                        ' Ao gravar de forma errada a VB6 Gravava diferente por causa da conversao inteira - Ao colocar double não aparecia no detalhe - para o usuario aparecia o valor correto
                        If CDec(txtqtdeMaterial.Text) <> CDec(locMaterial(locIndice).qtdeMaterial) Then locMaterial(locIndice).Refazer = True
                    End If
                    ' A match is overwritten in place and redrawn, and Fim skips the append below.
                    locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
                    locMaterial(locIndice).NmUnidade = txtsgUnidade.Text
                    locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
                    locMaterial(locIndice).nrDocumento = msknrNota.Text
                    locMaterial(locIndice).nrSerie = If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)

                    locMaterial(locIndice).dtNota = mskdtNota.Text
                    locMaterial(locIndice).vlCustoItem = funConverteDecimal(txtvlCustoItem.Text)
                    locMaterial(locIndice).inAplicacao = locAplicacao
                    'Carrega a Classificação do Material 
                    locMaterial(locIndice).cdClassificacao = funProcuraClassificacaoMaterial(mskcdMaterial.Text)

                    trgMaterial.RowIndex = locIndice
                    trgMaterial.Refresh(locIndice)

                    GoTo Fim
                End If
            Next locIndice

            'Redimensiona tabela local
            RedimPreserve6(locMaterial, 0, UBound(locMaterial) + 1)
            ' Pode ser refazer do Alterar Material mesmo estorna apenas 
            ' Porem esta solicitacao será gravar um ano anterior
            If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                ' After the search loop ends without a match, locIndice is one past the old upper
                ' bound, which is the slot just created. With 3 rows the loop ends at 4 and the
                ' array grows to 0 to 4. In reversal mode a new row with a positive quantity is
                ' flagged Refazer.
                If CDec(txtqtdeMaterial.Text) > 0 Then locMaterial(locIndice).Refazer = True
            End If

            '  Carrega as dados no grid (Material)
            locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
            ' Carrega o Nome do Material
            locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
            ' Carrega siglas de Unidade
            locMaterial(locIndice).NmUnidade = txtsgUnidade.Text
            ' Carrega a quantidade Requisitada
            locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
            ' The invoice number and series are stored with the item. The series is stored as a
            ' single space when empty, matching every query that filters by it.
            locMaterial(locIndice).nrDocumento = msknrNota.Text
            '30/07/2004 - colocado o If abaixo que estava com problema
            locMaterial(locIndice).nrSerie = If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)

            locMaterial(locIndice).dtNota = mskdtNota.Text
            '30/07/2004 - colocado o If abaixo que estava com problema
            locMaterial(locIndice).vlCustoItem = If(String.IsNullOrEmpty(txtvlCustoItem.Text), " ", funConverteDecimal(txtvlCustoItem.Text))

            locMaterial(locIndice).inAplicacao = locAplicacao
            'Carrega a Classificação do Material 
            locMaterial(locIndice).cdClassificacao = funProcuraClassificacaoMaterial(mskcdMaterial.Text)

            ' The grid grows to the new row count, and the new row is selected.
            trgMaterial.Rows = UBound(locMaterial)
            trgMaterial.Refresh(0)

            trgMaterial.RowIndex = UBound(locMaterial)

' Both the update and append paths end here. The item fields are cleared for the next material,
' and Grava is enabled only outside reversal mode.
Fim:
            mskcdMaterial.Clear()
            mskcdMaterial.Description = ""
            txtsgUnidade.Clear()
            txtqtdeMaterial.Clear()
            txtvlCustoItem.Clear()

            sbbButtonBar.Buttons("Grava").Enabled = (Not sbbButtonBar.Buttons("Estorna").Enabled)
            'Se o Campo Nota de Devolução estiver Pendente trocar para não Pendente
            'Redirecioname para o campo correto
            If msknrNota.Enabled Then
                ' If the invoice fields are still editable, they are cleared so the next item can
                ' come from another invoice. An immediate-application invoice locked them, so the
                ' next material is taken from the same invoice.
                msknrNota.Clear()
                txtnrSerie.Clear()
                mskdtNota.Clear()
                supVoltaCampo(msknrNota)
            Else
                supVoltaCampo(mskcdMaterial)
            End If

        Catch
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
    ''' <summary>
    ''' True when the invoice's operation-7 entry for this material, warehouse and supplier has at
    ''' least one MOVIMENTOLIQUIDACAOEMP row joined on nrLancamento. A failed query or an error
    ''' returns False.
    ''' </summary>
    Private Function funEntradaNotaTemLiq(ByVal parcdAlmoxarifado As Integer, ByVal parNrDocumento As String, ByVal parNrSerie As String, ByVal parcdMaterial As Integer, ByVal parcdFornecedor As Integer) As Boolean
        Dim snpTempLiq As DAORecordset
        funEntradaNotaTemLiq = False
        Try
            glbSQL = "SELECT TOP 1 MOVIMENTOLIQUIDACAOEMP.nrLancamento "
            glbSQL &= " FROM Movimento MOVMAT "
            glbSQL &= "INNER JOIN MOVIMENTOLIQUIDACAOEMP "
            glbSQL &= "        ON MOVIMENTOLIQUIDACAOEMP.nrLancamento = MOVMAT.NrLancamento "
            glbSQL &= "WHERE MOVMAT.cdAlmoxarifado = " & parcdAlmoxarifado
            glbSQL &= " AND MOVMAT.cdOperacao = 7 "
            glbSQL &= " AND MOVMAT.NrNota = " & fugAjustaCampoSQL(parNrDocumento, enuContainerDataType.fugAjustaStr, False)
            glbSQL &= " AND MOVMAT.NrSerie = " & fugAjustaCampoSQL(parNrSerie, enuContainerDataType.fugAjustaStr, False)
            glbSQL &= " AND MOVMAT.cdMaterial = " & parcdMaterial
            glbSQL &= " AND MOVMAT.cdFornecedor = " & parcdFornecedor

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, snpTempLiq) Then
                Exit Function
            End If

            funEntradaNotaTemLiq = Not snpTempLiq.EOF

            snpTempLiq.Close()
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function
    ''' <summary>
    ''' Builds the accounting entries for every grid row in glfEngrenagemCM, then connects to the
    ''' year's database and validates the accounts. It returns True only if validation passes. A
    ''' failed validation disconnects and shows the engine's message; on success the connection
    ''' stays open for the caller.
    ''' </summary>
    Private Function funPreContabilizacao(ByVal parEhEstorno As Boolean) As Boolean

        Dim locLancamentoContabil As Decimal
        Dim rs As DAORecordset
        Dim locdtMovimento As Date
        Dim cdUGAtual As String
        Dim cdUGAlmoxarifado As Short
        cdUGAtual = ""
        funPreContabilizacao = False

        Try
            cdUGAlmoxarifado = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, cdUGAtual)
            'Inicializar Lancamento passando codigo da UG
            glfEngrenagemCM.InicializaLancamentos()
            ' Each item is judged on its own: prior-year status, liquidation and the existence of
            ' earlier postings.
            For locIndice = 1 To UBound(locMaterial)
                ' Outside reversal, an item is prior-year when its invoice year is before the
                ' movement year. In reversal, it is prior-year when the return's issue year is
                ' before the year of glbDtEstorno.
                glfMovimentoDeAnoAnterior = False
                If Not parEhEstorno Then
                    If Year(locMaterial(locIndice).dtNota) < Year(mskdtMovimento.Text) Then
                        glfMovimentoDeAnoAnterior = True
                    End If
                Else
                    If Year(mskdtEmissao.Text) < Year(glbDtEstorno) Then
                        glfMovimentoDeAnoAnterior = True
                    End If
                End If

                'Data de Movimento é informada pela dt Estorno
                locEntradaNotaTemLiq = funEntradaNotaTemLiq(mskcdAlmoxarifado.Text, _
                                                            locMaterial(locIndice).nrDocumento, _
                                                            locMaterial(locIndice).nrSerie, _
                                                            locMaterial(locIndice).cdMaterial, _
                                                            mskcdFornecedor.Text)

                ' The amount is quantity times unit cost: 6 units at 2.5 give 15.
                locLancamentoContabil = locMaterial(locIndice).qtdeMaterial * locMaterial(locIndice).vlCustoItem

                If Not locEntradaNotaTemLiq Then
                    ' Looks for a posted movement: this return's operation-4 rows when reversing,
                    ' otherwise the invoice's operation-7 rows. A nonzero original accounting
                    ' number means an earlier posting exists.
                    glbSQL = "SELECT TOP 1 nrLancamento,nrLancamentoContabil FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL &= " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text
                    glbSQL &= "  AND nrLancamentoContabil > 0 "

                    If parEhEstorno Then
                        glbSQL &= " AND cdOperacao = 4 "
                        glbSQL &= " AND nrDocumento = """ & supDuplicaAspas(txtnrDevolucao.Text) & """"
                    Else
                        glbSQL &= " AND cdOperacao = 7 "
                        glbSQL &= " AND NrNota = " & fugAjustaCampoSQL(locMaterial(locIndice).nrDocumento, enuContainerDataType.fugAjustaStr, False)
                        glbSQL &= " AND NrSerie = " & fugAjustaCampoSQL(locMaterial(locIndice).nrSerie, enuContainerDataType.fugAjustaStr, False)
                    End If

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                        Exit Function
                    End If

                    Dim nrLancOriginal As Integer = 0
                    If Not rs.EOF Then
                        nrLancOriginal = glfEngrenagemCM.funProcuraNrLancamentoContabilOriginal(rs("nrLancamento").Value)
                    End If
                    rs.Close()

                    ' Se e estorno e Data de Movimento e' informada pela dt Estorno
                    ' A Data de Movimento é a data que esta sendo informada por tela
                    locdtMovimento = CDate6(mskdtMovimento.FormattedText)

                    ' When reversing, service 4 is used, dated at glbDtEstorno, if an original
                    ' posting exists or the item is prior-year; otherwise no entry is made.
                    ' Outside reversal, no original gives service 9, an original in a prior year
                    ' gives 4, and an original in the same year gives no entry.
                    Dim nrServico As Short = 0
                    If parEhEstorno Then
                        If nrLancOriginal > 0 Or glfMovimentoDeAnoAnterior Then
                            nrServico = 4
                            locdtMovimento = CDate(glbDtEstorno)
                        End If
                    Else
                        If nrLancOriginal = 0 Then
                            nrServico = 9
                        ElseIf glfMovimentoDeAnoAnterior Then
                            nrServico = 4
                        End If
                    End If

                    If nrServico > 0 Then
                        glfEngrenagemCM.InsereLancamento(nrServico, mskcdAlmoxarifado.Text, _
                            locMaterial(locIndice).cdClassificacao, locLancamentoContabil, _
                            locdtMovimento, CInt(cdUGAlmoxarifado), "", If(locMaterial(locIndice).inAplicacao <> 0, "1", "0"), locnrLancamento, 0, 1, If(glfMovimentoDeAnoAnterior, 1, 0))
                    End If

                End If

                ' Immediate-application items get a second set of entries checked against
                ' operation 3 rows when reversing, or operation 2 rows otherwise. The comparison
                ' with True matches the stored value -1.
                If locMaterial(locIndice).inAplicacao = True And Not locEntradaNotaTemLiq Then
                    glbSQL = "SELECT TOP 1 nrLancamento,nrLancamentoContabil FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL &= " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text
                    glbSQL &= " AND nrNota = " & fugAjustaCampoSQL(locMaterial(locIndice).nrDocumento, enuContainerDataType.fugAjustaStr, False)
                    glbSQL &= " AND nrSerie = " & fugAjustaCampoSQL(locMaterial(locIndice).nrSerie, enuContainerDataType.fugAjustaStr, False)
                    glbSQL &= "  AND nrLancamentoContabil > 0 "
                    If parEhEstorno Then
                        glbSQL &= " AND cdOperacao = 3 "
                    Else
                        glbSQL &= " AND cdOperacao = 2 "
                    End If
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rs) Then
                        Exit Function
                    End If

                    Dim nrLancOriginal As Integer = 0
                    If Not rs.EOF Then
                        nrLancOriginal = glfEngrenagemCM.funProcuraNrLancamentoContabilOriginal(rs("nrLancamento").Value)
                    End If
                    rs.Close()

                    ' When reversing, an original posting or prior-year item gives service 1 at
                    ' glbDtEstorno, and any other case gives 8. Outside reversal the rule matches
                    ' the first block, with service 1 in place of 4.
                    Dim nrServico As Short = 0
                    If parEhEstorno Then
                        If nrLancOriginal > 0 Or glfMovimentoDeAnoAnterior Then
                            nrServico = 1
                            locdtMovimento = CDate(glbDtEstorno)
                        Else
                            nrServico = 8
                        End If
                    Else
                        If nrLancOriginal = 0 Then
                            nrServico = 9
                        ElseIf glfMovimentoDeAnoAnterior Then
                            nrServico = 1
                        End If
                    End If

                    If nrServico > 0 Then
                        glfEngrenagemCM.InsereLancamento(nrServico, mskcdAlmoxarifado.Text, _
                            locMaterial(locIndice).cdClassificacao, locLancamentoContabil, _
                            locdtMovimento, CInt(cdUGAlmoxarifado), "", If(locMaterial(locIndice).inAplicacao <> 0, "1", "0"), locnrLancamento, 0, 1, If(glfMovimentoDeAnoAnterior, 1, 0))
                    End If
                End If

                ' If the material has movements after the movement date, a pair of entries with
                ' services 16 and 17 is added with a nominal 0.01. They are dated at glbDtEstorno
                ' only for a prior-year reversal.
                If funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text) And Not locEntradaNotaTemLiq Then
                    locdtMovimento = CDate6(mskdtMovimento.FormattedText)
                    If parEhEstorno And glfMovimentoDeAnoAnterior Then locdtMovimento = CDate(glbDtEstorno)
                    glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, locdtMovimento, cdUGAlmoxarifado, "", 0, -1, 0, 1, 0)
                    glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, locdtMovimento, cdUGAlmoxarifado, "", 0, -2, 0, 1, 0)

                End If
            Next locIndice
            ' The engine connects to the database of the entries' year: the reversal date's year
            ' when reversing, otherwise the movement year.
            If parEhEstorno Then
                glfEngrenagemCM.Conectar(Year(CDate(glbDtEstorno)))
            Else
                glfEngrenagemCM.Conectar(Year(mskdtMovimento.Text))
            End If

            If Not glfEngrenagemCM.ValidaContasLancamentos() Then
                glfEngrenagemCM.Desconectar()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation + vbOKOnly)
                Exit Function
            End If

            funPreContabilizacao = True

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function
    ''' <summary>
    ''' Starts CADASTRO.EXE from the application folder, adding a backslash only if the path lacks
    ''' one. The argument passes the system identifier and opens the supplier registration screen.
    ''' </summary>
    Public Sub cmdCadFornecedor_Click()
        Try

            supChamaModulo(supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "CADASTRO.EXE", "CM - Cadastros - " & glbGenericas.NomeCliente, "@" & glbGenericas.CodigoIdentificadorSistema & "@CadastroFornecedor")

        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
