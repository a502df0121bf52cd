' Links a purchase note to a contractual instrument or purchase order, using only shared members.
' InstrumentoContratualEhValido resolves the management unit and runs the rejection checks. It
' then loads the instrument's items into the shared InstrumentoContratual list. For a note typed
' without an order number, it also turns those items into clsPedido rows appended to the caller's
' pedido list. CarregaItens folds those rows into the 1-based typMaterialRequisicao array used by
' the item grid, and sets qtdeEntregue on each row it uses. ValidarGravacao, MaterialEhValido and
' QuantidadeMaterialEhValido check typed materials and quantities against the rows, and Gravar and
' Excluir write or reverse each row through other services; the shared list is read by the checks
' and by InsereDados, so it must be loaded earlier in the same call.
Imports CM.Comum
Imports CM.CM
Imports [AS].ValidadorSefaz
Imports [AS].Comum
Imports SUControls
Imports SULibrary

''' <summary>
''' Every member is Shared, so there is one copy of the loaded instrument list for all callers, not
''' one per note or form.
''' </summary>
Public Class clsNotaCompraService

    ''' <summary>
    ''' Holds the items of the instrument loaded by the latest InstrumentoContratualEhValido call.
    ''' Each call replaces the list; it is never appended to.
    ''' </summary>
    Private Shared _InstrumentoContratual As List(Of clsInstrumentoContratualViewModel)
    ''' <summary>
    ''' The same column names create both grid containers and are used to locate and fill their
    ''' rows, so definitions and lookups must keep using these constants.
    ''' </summary>
    Private Const CODIGO As String = "Código"
    Private Const DESCRICAO As String = "Descrição"

    ''' <summary>
    ''' Plain wrapper over the shared field. The mixing checks, the date check and InsereDados all
    ''' read the items through it.
    ''' </summary>
    Private Shared Property InstrumentoContratual As List(Of clsInstrumentoContratualViewModel)
        Get
            Return _InstrumentoContratual
        End Get
        Set(value As List(Of clsInstrumentoContratualViewModel))
            _InstrumentoContratual = value
        End Set
    End Property

    ''' <summary>
    ''' Validates the instrument typed on the note. If no order number was typed, it adds the
    ''' instrument's items as new rows; otherwise it refreshes the rows already there. The unit
    ''' argument is ByRef, so the caller gets the unit resolved by clsInstrumentoContratualService
    ''' even when a later check stops the flow. Year text that is not numeric fails at the first
    ''' CShort, before anything else runs.
    ''' </summary>
    Public Shared Sub InstrumentoContratualEhValido(ByRef codigoUnidadeGestoraNotaCompra As Short, _
                                                    ByVal codigoAlmoxarifado As ISUMask, _
                                                    ByVal numeroPedido As ISUMask, _
                                                    ByVal anoInstrumentoContratual As ISUMask, _
                                                    ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                    ByVal numeroInstrumentoContratual As ISUMask, _
                                                    ByVal codigoFornecedor As Integer, _
                                                    ByVal nomeFornecedor As String, _
                                                    ByVal dataMovimento As Date, _
                                                    ByVal tipoNotaCompra As enumTipoNotaCompra, _
                                                    ByVal integradoCP As Boolean, _
                                                    ByVal pedido As List(Of clsPedido))
        ' There is no Catch, so whatever stops the flow inside still reaches the caller; the
        ' Finally block only restores the cursor.
        Try
            ' Asks the service for the unit that owns the instrument, passing the current unit,
            ' supplier code and name. The result replaces the caller's value before any other
            ' step.
            codigoUnidadeGestoraNotaCompra = clsInstrumentoContratualService.RetornaUnidadeGestora(tipoNotaCompra, CShort(anoInstrumentoContratual.Text), tipoInstrumentoContratual, numeroInstrumentoContratual, codigoUnidadeGestoraNotaCompra, codigoFornecedor, nomeFornecedor)
            ' Cleared before the first check, so a call that is stopped leaves an empty list
            ' rather than the previous instrument's items.
            InstrumentoContratual = New List(Of clsInstrumentoContratualViewModel)
            ' Runs on both paths, but only acts when no order number was typed.
            NumeroInstrumentoContratualEhValido(numeroPedido, numeroInstrumentoContratual, pedido)
            ' An empty order number means the instrument is entered directly and its items become
            ' new rows. Otherwise the rows already exist and only their empenho numbers are
            ' refreshed.
            If String.IsNullOrEmpty(numeroPedido.Text) Then
                ' The duplicate check and the other-warehouse check in clsItemEntregueService run
                ' before the load, so a refused instrument never has its items fetched.
                InstrumentoContratualJaInformado(anoInstrumentoContratual, tipoInstrumentoContratual, numeroInstrumentoContratual, pedido)
                clsItemEntregueService.InstrumentoContratualEntregueOutroAlmoxarifado(tipoNotaCompra, codigoAlmoxarifado, CShort(anoInstrumentoContratual.Text), tipoInstrumentoContratual, numeroInstrumentoContratual, codigoFornecedor)
                ' Replaces the shared list with the instrument's items for this warehouse, unit,
                ' supplier and note type.
                InstrumentoContratual = clsInstrumentoContratualService.CarregaInstrumentoContratual(codigoAlmoxarifado, _
                                                                                                    anoInstrumentoContratual, _
                                                                                                    tipoInstrumentoContratual, _
                                                                                                    numeroInstrumentoContratual, _
                                                                                                    codigoUnidadeGestoraNotaCompra, _
                                                                                                    codigoFornecedor, _
                                                                                                    nomeFornecedor, _
                                                                                                    tipoNotaCompra)
                ' The mixing checks and the date check read InstrumentoContratual, so they must
                ' stay after the load above.
                InstrumentoContratualPorQuantidadeEhValido(numeroInstrumentoContratual, tipoInstrumentoContratual, pedido)
                InstrumentoContratualPorValorEhValido(numeroInstrumentoContratual, tipoInstrumentoContratual, pedido)
                ' Runs only on the direct path; the order path skips the date comparison.
                DataInstrumentoContratualEhValido(numeroInstrumentoContratual, tipoInstrumentoContratual, dataMovimento)
                ' Appends rows to pedido and shows the grids of skipped materials and of materials
                ' linked to several empenhos.
                Call InsereDados(codigoUnidadeGestoraNotaCompra, _
                                 anoInstrumentoContratual, _
                                 tipoInstrumentoContratual, _
                                 numeroInstrumentoContratual, _
                                 codigoFornecedor, _
                                 tipoNotaCompra, _
                                 integradoCP, _
                                 pedido)
            Else
                ' On the order path the empenho numbers on the rows are refreshed first. The
                ' instrument is then loaded only to run the by-value and by-quantity mixing
                ' checks, and no rows are added.
                AtualizaNumeroEmpenhoCP(anoInstrumentoContratual, _
                                        tipoInstrumentoContratual, _
                                        numeroInstrumentoContratual, _
                                        codigoUnidadeGestoraNotaCompra, _
                                        tipoNotaCompra, _
                                        integradoCP, _
                                        pedido)
                InstrumentoContratual = clsInstrumentoContratualService.CarregaInstrumentoContratual(codigoAlmoxarifado, _
                                                                                                    anoInstrumentoContratual, _
                                                                                                    tipoInstrumentoContratual, _
                                                                                                    numeroInstrumentoContratual, _
                                                                                                    codigoUnidadeGestoraNotaCompra, _
                                                                                                    codigoFornecedor, _
                                                                                                    nomeFornecedor, _
                                                                                                    tipoNotaCompra)
                InstrumentoContratualPorQuantidadeEhValido(numeroInstrumentoContratual, tipoInstrumentoContratual, pedido)
                InstrumentoContratualPorValorEhValido(numeroInstrumentoContratual, tipoInstrumentoContratual, pedido)
            End If
        Finally
            ' Restores the default cursor whether the call ends normally or is stopped by a check.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub

    ''' <summary>
    ''' Requires an order number once the note holds any row that carries one. The instrument number
    ''' mask is cleared before the message so the instrument is not kept. With an empty pedido list
    ''' Exists is False and nothing happens.
    ''' </summary>
    Private Shared Sub NumeroInstrumentoContratualEhValido(ByVal numeroPedido As ISUMask, ByVal numeroInstrumentoContratual As ISUMask, ByVal pedido As List(Of clsPedido))
        If String.IsNullOrEmpty(numeroPedido.Text) Then
            If pedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido)) Then
                numeroInstrumentoContratual.Clear()
                modTrataErrosCompat.LancaMsgInterrupcao("Este campo tem conteúdo obrigatório.", numeroPedido)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refuses an instrument already on the note, matching rows by year and number only. Type and
    ''' unit are not compared, so two instruments with equal year and number count as the same. And
    ''' does not short-circuit, so both conversions run for every row.
    ''' </summary>
    Private Shared Sub InstrumentoContratualJaInformado(ByVal anoInstrumentoContratual As ISUMask, ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, ByVal numeroInstrumentoContratual As ISUMask, ByVal pedido As List(Of clsPedido))
        If pedido.Count > 0 Then
            If pedido.Exists(Function(x) x.dtAnoAutorizacao = CShort(anoInstrumentoContratual.Text) And x.nrAutorizacao = CInt(numeroInstrumentoContratual.Text)) Then
                modTrataErrosCompat.LancaMsgInterrupcao(String.Concat(clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), " já informada."), numeroInstrumentoContratual)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any loaded item with ValorItem above zero marks a by-value instrument. Such an instrument is
    ''' refused if the note already has a row with inAutorizacaoCompraPorValor False, so by-value
    ''' and by-quantity rows stay apart. An empty pedido list always passes.
    ''' </summary>
    Private Shared Sub InstrumentoContratualPorQuantidadeEhValido(ByVal numeroInstrumentoContratual As ISUMask, ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, ByVal pedido As List(Of clsPedido))
        If InstrumentoContratual.Exists(Function(x) x.ValorItem > 0) Then
            If pedido.Count > 0 Then
                If pedido.Exists(Function(x) Not x.inAutorizacaoCompraPorValor) Then
                    modTrataErrosCompat.LancaMsgInterrupcao(String.Format("Não é possível vincular a {0} por valor, pois já existem {1} por quantidade vinculadas a nota fiscal.", clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, True)), numeroInstrumentoContratual)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the previous check: an item with ValorItem equal to zero (by quantity) is refused
    ''' when any existing row is by value. An instrument holding both zero and positive values can
    ''' trip either check, depending on the existing rows.
    ''' </summary>
    Private Shared Sub InstrumentoContratualPorValorEhValido(ByVal numeroInstrumentoContratual As ISUMask, ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, ByVal pedido As List(Of clsPedido))
        If InstrumentoContratual.Exists(Function(x) x.ValorItem = 0) Then
            If pedido.Count > 0 Then
                If pedido.Exists(Function(x) x.inAutorizacaoCompraPorValor) Then
                    modTrataErrosCompat.LancaMsgInterrupcao(String.Format("Não é possível vincular a {0} por quantidade, pois já existem {1} por valor vinculadas a nota fiscal.", clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, True)), numeroInstrumentoContratual)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares the movement date only with the first loaded item's date. DateDiff in days is
    ''' negative when the movement is earlier. Example: instrument on the 10th and movement on the
    ''' 9th gives -1 and the message; the same day gives 0 and passes. If the load returned no
    ''' items, InstrumentoContratual(0) throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Shared Sub DataInstrumentoContratualEhValido(ByVal numeroInstrumentoContratual As ISUMask, ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, ByVal dataMovimento As Date)
        If DateDiff(DateInterval.Day, InstrumentoContratual(0).DataInstrumentoContratual, dataMovimento) < 0 Then
            modTrataErrosCompat.LancaMsgInterrupcao(String.Format("Data do movimento da nota de compra anterior a data da {0} ({1}).", clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), clsString.FmtData(InstrumentoContratual(0).DataInstrumentoContratual)), numeroInstrumentoContratual)
        End If
    End Sub

    ''' <summary>
    ''' Walks every loaded item once and does two independent things per item. First, it records
    ''' materials the service reports as tied to more than one empenho request. Second, it either
    ''' adds a clsPedido row or lists the material as belonging to another note type. After the loop
    ''' it shows up to two grids, and drops the instrument's rows when none has a balance left.
    ''' </summary>
    Private Shared Sub InsereDados(ByVal codigoUnidadeGestoraNotaCompra As Short, _
                                   ByVal anoInstrumentoContratual As ISUMask, _
                                   ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                   ByVal numeroInstrumentoContratual As ISUMask, _
                                   ByVal codigoFornecedor As Integer, _
                                   ByVal tipoNotaCompra As enumTipoNotaCompra, _
                                   ByVal integradoCP As Boolean, _
                                   ByVal pedido As List(Of clsPedido))
        ' Set when at least one added row has a balance above zero. After the loop it decides
        ' whether the fully-served message appears.
        Dim materialIncluidoNota As Boolean
        Dim containerMateriaisNaoIncluidos As clsContainer = RetornaContainerMateriaisNaoIncluidos()
        Dim containerMateriaisVinculados As clsContainer = RetornaContainerMateriaisVinculados()

        For Each empenho In InstrumentoContratual
            ' The Locate guard keeps each material code only once in the grid. It is skipped while
            ' the container is empty because there is nothing to find. Both branches pass the
            ' item's own unit and the view model itself to the service.
            If containerMateriaisVinculados.Count > 0 Then
                If Not containerMateriaisVinculados.Locate(CODIGO, empenho.CodigoMaterial) Then
                    If clsInstrumentoContratualService.InstrumentoContratualPossuiMaisDeUmPedidoEmpenho(anoInstrumentoContratual, _
                                                                                                        tipoInstrumentoContratual, _
                                                                                                        numeroInstrumentoContratual, _
                                                                                                        empenho.CodigoMaterial, _
                                                                                                        empenho.CodigoUnidadeGestora, _
                                                                                                        RetornaTipoMaterial(tipoNotaCompra), _
                                                                                                        integradoCP, _
                                                                                                        empenho, _
                                                                                                        pedido) Then
                        containerMateriaisVinculados.Insert()
                        containerMateriaisVinculados.Fields(CODIGO).Value = empenho.CodigoMaterial
                        containerMateriaisVinculados.Fields(DESCRICAO).Value = empenho.DescricaoMaterial
                    End If
                End If
            Else
                If clsInstrumentoContratualService.InstrumentoContratualPossuiMaisDeUmPedidoEmpenho(anoInstrumentoContratual, _
                                                                                                     tipoInstrumentoContratual, _
                                                                                                     numeroInstrumentoContratual, _
                                                                                                     empenho.CodigoMaterial, _
                                                                                                     empenho.CodigoUnidadeGestora, _
                                                                                                     RetornaTipoMaterial(tipoNotaCompra), _
                                                                                                     integradoCP, _
                                                                                                     empenho, _
                                                                                                     pedido) Then

                    containerMateriaisVinculados.Insert()
                    containerMateriaisVinculados.Fields(CODIGO).Value = empenho.CodigoMaterial
                    containerMateriaisVinculados.Fields(DESCRICAO).Value = empenho.DescricaoMaterial
                End If
            End If
            ' An item is considered only when the instrument is not global for this note type, or
            ' when the item's expense unit equals the note's unit. In global mode an item of
            ' another unit is skipped with no row and no message. Or does not short-circuit, so
            ' the global check runs for every item.
            If Not PrefeituraUtilizaInstrumentoContratualGlobal(tipoNotaCompra) Or codigoUnidadeGestoraNotaCompra = empenho.CodigoUnidadeGestoraDespesa Then
                ' An insumos note accepts only tmComp items and a consumo note only tmCons; a
                ' mismatched item goes to the not-included grid once per code. For any other note
                ' type this condition is False, so every item becomes a row.
                If (tipoNotaCompra = enumTipoNotaCompra.ncmpInsumos And empenho.TipoMaterial <> enuTpMaterial.tmComp) _
                Or (tipoNotaCompra = enumTipoNotaCompra.ncmpConsumo And empenho.TipoMaterial <> enuTpMaterial.tmCons) Then
                    If Not containerMateriaisNaoIncluidos.Locate(CODIGO, empenho.CodigoMaterial) Then
                        containerMateriaisNaoIncluidos.Insert()
                        containerMateriaisNaoIncluidos.Fields(CODIGO).Value = empenho.CodigoMaterial
                        containerMateriaisNaoIncluidos.Fields(DESCRICAO).Value = empenho.DescricaoMaterial
                    End If
                Else
                    Dim pedidoCompra As New clsPedido

                    pedidoCompra.nrPedido = empenho.NumeroPedido
                    pedidoCompra.dtAnoAutorizacao = CShort(anoInstrumentoContratual.Text)
                    pedidoCompra.nrAutorizacao = CInt(numeroInstrumentoContratual.Text)
                    ' Builds the code padded to seven digits, a hyphen, then the description: code
                    ' 123 with description Parafuso becomes 0000123-Parafuso. Gravar reads the
                    ' first seven characters back to get the code, so the padding width must not
                    ' change.
                    pedidoCompra.nmMaterial = String.Concat(Format(empenho.CodigoMaterial, "0000000"), "-", empenho.DescricaoMaterial)
                    ' A positive ValorItem marks a by-value item and becomes the unit price.
                    ' Otherwise the quoted proposal price is used and the row is by quantity; the
                    ' mixing checks compare this flag.
                    If empenho.ValorItem > 0 Then
                        pedidoCompra.vlUnitario = empenho.ValorItem
                        pedidoCompra.inAutorizacaoCompraPorValor = True
                    Else
                        pedidoCompra.vlUnitario = empenho.ValorCotacaoProposta
                        pedidoCompra.inAutorizacaoCompraPorValor = False
                    End If
                    ' Ordered quantity and empenho number are copied as loaded.
                    pedidoCompra.qtdePedida = empenho.QuantidadeItem
                    pedidoCompra.nrEmpenhoCP = empenho.NumeroEmpenhoCP
                    ' Temporarily holds the total already received for this material, lot and
                    ' item; it is overwritten below with the balance.
                    pedidoCompra.qtdeRecebida = clsIntegraInstrumentoPedidoService.RetornaQuantidadeRecebida(CShort(anoInstrumentoContratual.Text),
                                                                                                             tipoInstrumentoContratual,
                                                                                                             CInt(numeroInstrumentoContratual.Text),
                                                                                                             codigoUnidadeGestoraNotaCompra,
                                                                                                             codigoFornecedor,
                                                                                                             empenho.CodigoMaterial,
                                                                                                             empenho.NumeroLote,
                                                                                                             empenho.NumeroItem)

                    pedidoCompra.qtdeCancelada = clsInstrumentoCanceladoService.RetornaQuantidadeCancelada(CShort(anoInstrumentoContratual.Text),
                                                                                                            tipoInstrumentoContratual,
                                                                                                            CInt(numeroInstrumentoContratual.Text),
                                                                                                            codigoUnidadeGestoraNotaCompra,
                                                                                                            empenho.CodigoMaterial,
                                                                                                            empenho.NumeroLote,
                                                                                                            empenho.NumeroItem)

                    ' qtdeRecebida becomes the balance still to receive: ordered minus received
                    ' minus cancelled. Example: 10 ordered, 4 received and 1 cancelled leaves 5. A
                    ' balance of zero or less still adds the row but does not count as included.
                    pedidoCompra.qtdeRecebida = pedidoCompra.qtdePedida - pedidoCompra.qtdeRecebida - pedidoCompra.qtdeCancelada
                    If pedidoCompra.qtdeRecebida > 0 Then
                        materialIncluidoNota = True
                    End If
                    ' New rows start without apportionment; the multiple-empenho grid tells the
                    ' user to split such quantities by hand.
                    pedidoCompra.inNecessitaRateio = False
                    ' Lot and item are kept so Gravar and Excluir can pass them to the integration
                    ' and delivered-item calls.
                    pedidoCompra.LoteAC = empenho.NumeroLote
                    pedidoCompra.nrItemAC = empenho.NumeroItem
                    ' Appended directly to the list passed in, so the caller sees the new rows.
                    pedido.Add(pedidoCompra)
                End If
            End If
        Next
        ' Shown once after the loop, not once per item. When the note is integrated with CP, a
        ' warning about entries without budget support is appended.
        If containerMateriaisVinculados.Count > 0 Then
            Dim mensagemMateriaisVinculados As String

            mensagemMateriaisVinculados = String.Format("A {0} possui materiais que contém vínculos a mais de um Pedido de Empenho.{1}" & _
                                                        "O rateio da quantidade entre os empenhos deverá ser feito manualmente, na grade de itens da nota, clicando-se na lupa do campo Empenho do material correspondente.", _
                                                        clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), vbNewLine & vbNewLine)

            If integradoCP Then
                mensagemMateriaisVinculados &= vbNewLine & vbNewLine & "Se o rateio não for realizado, será gerado um reflexo contábil que identifica um registro de entrada de material sem suporte orçamentário."
            End If

            Call frmMsgBoxGrid.ShowForm(mensagemMateriaisVinculados, _
                                        "Materiais Vinculados.", _
                                        containerMateriaisVinculados, _
                                        False, _
                                        False, _
                                        True, _
                                        False, _
                                        False, _
                                        Nothing, _
                                        False)
        End If

        ' Only insumos and consumo notes ever fill this container, so the Else branch serves
        ' consumo notes.
        If containerMateriaisNaoIncluidos.Count > 0 Then
            Dim mensagemMateriaisNaoIncluidos As String

            If tipoNotaCompra = enumTipoNotaCompra.ncmpInsumos Then
                mensagemMateriaisNaoIncluidos = String.Format("A {0} possui materiais que são do tipo Bem Patrimonial.{1}" & _
                                                              "Esses materiais deverão ser lançados em uma Nota de Compra de Bens Patrimoniais.", _
                                                              clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), _
                                                              vbNewLine & vbNewLine)
            Else
                mensagemMateriaisNaoIncluidos = String.Format("A {0} possui materiais que são do tipo Consumo.{1}" & _
                                                              "Esses materiais deverão ser lançados em uma Nota de Compra - Materiais de Consumo.", _
                                                              clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False), _
                                                              vbNewLine & vbNewLine)
            End If

            Call frmMsgBoxGrid.ShowForm(mensagemMateriaisNaoIncluidos, _
                                        "Materiais não incluídos.", _
                                        containerMateriaisNaoIncluidos, _
                                        False, _
                                        False, _
                                        True, _
                                        False, _
                                        False, _
                                        Nothing, _
                                        False)
        End If

        ' When no added row has a balance above zero but rows of this instrument exist, the
        ' instrument counts as fully served and its rows are removed again. Rows are matched by
        ' year and number only, as in the duplicate check. If the loop added no rows at all,
        ' Exists is False and no message appears.
        If Not materialIncluidoNota And pedido.Exists(Function(x) x.dtAnoAutorizacao = CShort(anoInstrumentoContratual.Text) And x.nrAutorizacao = CInt(numeroInstrumentoContratual.Text)) Then
            Call clsMsg.Exclamacao(String.Format("{0} já atendida completamente.", clsInstrumentoContratualService.RetornaDescricaoTipoInstrumentoContratual(tipoInstrumentoContratual, False)))
            pedido.RemoveWhere(Function(x) x.dtAnoAutorizacao = CShort(anoInstrumentoContratual.Text) And x.nrAutorizacao = CInt(numeroInstrumentoContratual.Text))
        End If

    End Sub

    ''' <summary>
    ''' Returns True only for insumos notes, and then only when either funNrserie check returns
    ''' True; every other note type gets False. When it is True, InsereDados keeps only items whose
    ''' expense unit equals the note's unit.
    ''' </summary>
    Public Shared Function PrefeituraUtilizaInstrumentoContratualGlobal(ByVal tipoNotaCompra As enumTipoNotaCompra) As Boolean
        If tipoNotaCompra = enumTipoNotaCompra.ncmpInsumos Then
            Return funNrserie("03081005861") Or funNrserie("03081004831")
        End If
        Return False
    End Function

    ''' <summary>
    ''' Maps the note type to the material type passed to the multiple-empenho check; any other note
    ''' type gets tmSemTipo.
    ''' </summary>
    Private Shared Function RetornaTipoMaterial(ByVal tipoNotaCompra As enumTipoNotaCompra) As enuTpMaterial
        If tipoNotaCompra = enumTipoNotaCompra.ncmpInsumos Then
            Return enuTpMaterial.tmComp
        ElseIf tipoNotaCompra = enumTipoNotaCompra.ncmpConsumo Then
            Return enuTpMaterial.tmCons
        End If

        Return enuTpMaterial.tmSemTipo
    End Function

    ''' <summary>
    ''' Two-column grid source of code and description. The field names must match the CODIGO and
    ''' DESCRICAO constants used by Locate and Fields in InsereDados.
    ''' </summary>
    Private Shared Function RetornaContainerMateriaisNaoIncluidos() As clsContainer
        Dim container As New clsContainer

        container.AddField(CODIGO, enuContainerDataType.dtInteger)
        container.AddField(DESCRICAO, enuContainerDataType.dtString)

        Return container
    End Function

    ''' <summary>
    ''' Same layout as the previous container, built as a separate instance so the two grids never
    ''' share rows.
    ''' </summary>
    Private Shared Function RetornaContainerMateriaisVinculados() As clsContainer
        Dim container As New clsContainer

        container.AddField(CODIGO, enuContainerDataType.dtInteger)
        container.AddField(DESCRICAO, enuContainerDataType.dtString)

        Return container
    End Function

    ''' <summary>
    ''' For each existing row, asks the multiple-empenho service with a fresh view model and the
    ''' note's unit rather than an item's unit. It then copies NumeroEmpenhoCP from that view model
    ''' onto the row. The service's Boolean result is not used here. Rows are changed in place and
    ''' the list is not resized.
    ''' </summary>
    Private Shared Sub AtualizaNumeroEmpenhoCP(ByVal anoInstrumentoContratual As ISUMask, _
                                                ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                ByVal numeroInstrumentoContratual As ISUMask, _
                                                ByVal codigoUnidadeGestoraNotaCompra As Short, _
                                                ByVal tipoNotaCompra As enumTipoNotaCompra, _
                                                ByVal integradoCP As Boolean, _
                                                ByVal pedido As List(Of clsPedido))

        For Each pedidoCompra In pedido
            Dim empenho As New clsInstrumentoContratualViewModel

            clsInstrumentoContratualService.InstrumentoContratualPossuiMaisDeUmPedidoEmpenho(anoInstrumentoContratual, _
                                                                                             tipoInstrumentoContratual, _
                                                                                             numeroInstrumentoContratual, _
                                                                                             pedidoCompra.cdMaterial, _
                                                                                             codigoUnidadeGestoraNotaCompra, _
                                                                                             RetornaTipoMaterial(tipoNotaCompra), _
                                                                                             integradoCP, _
                                                                                             empenho, _
                                                                                             pedido)
            pedidoCompra.nrEmpenhoCP = empenho.NumeroEmpenhoCP
        Next
    End Sub

    ''' <summary>
    ''' Slot 0 of the material array is unused, so an upper bound above zero means real items exist.
    ''' Only then, and only when asked to, does the user confirm; answering No moves focus back to
    ''' the empenho field and returns False. Every other case returns True without asking.
    ''' </summary>
    Public Shared Function ConfirmaSubstituirItensGuiaMaterial(ByVal numeroEmpenhoCP As ISUMask, ByVal material() As typMaterialRequisicao, ByVal exibirMensagemQuestionamento As Boolean) As Boolean
        If UBound(material) > 0 And exibirMensagemQuestionamento Then
            If supFMsgBox("Já existem itens na guia material, deseja substituí-los?", vbYesNo + vbQuestion, 0) = vbNo Then
                supVoltaCampo(numeroEmpenhoCP)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the grid array from the rows, starting with only the unused slot 0 so entries begin
    ''' at index 1. Rows sharing a material code merge into one entry: by-value rows add their unit
    ''' price, and by-quantity rows add their balance. Example: two by-quantity rows of material 55
    ''' with balances 3 and 2 give one entry with quantity 5. Only rows with a balance above zero
    ''' are used, and each gets qtdeEntregue equal to its balance.
    ''' </summary>
    Public Shared Function CarregaItens(ByVal pedido As List(Of clsPedido), ByVal empenhoMaterial As List(Of clsEmpenhoMaterial)) As typMaterialRequisicao()
        Dim indiceMaterial As Integer = 0
        Dim materialRequisicao() As typMaterialRequisicao
        Dim achou As Boolean = False

        ReDim materialRequisicao(0)

        For Each pedidoCompra In pedido
            ' Linear search over the entries already built. When nothing matches, the For counter
            ' ends one past the current upper bound, which after the ReDim below is exactly the
            ' new slot. Example: with entries 1 and 2 the loop ends at 3, and the ReDim makes 3
            ' the last slot. With only slot 0 the body never runs and the counter stays at 1.
            For indiceMaterial = 1 To UBound(materialRequisicao)
                If pedidoCompra.cdMaterial = TryParseInteger(materialRequisicao(indiceMaterial).cdMaterial) Then
                    achou = True
                    Exit For
                End If
            Next
            If Not achou Then
                If pedidoCompra.qtdeRecebida > 0 Then
                    ' Grows the array by one slot and keeps the existing entries.
                    ReDim Preserve materialRequisicao(UBound(materialRequisicao) + 1)
                    With materialRequisicao(UBound(materialRequisicao))
                        .cdMaterial = pedidoCompra.cdMaterial.ToString()
                    End With

                    materialRequisicao(UBound(materialRequisicao)).nmMaterial = funProcuradsMaterial(CInt(materialRequisicao(UBound(materialRequisicao)).cdMaterial))
                    ' Copies the empenho number only when its numeric value is positive; otherwise
                    ' the entry keeps its default.
                    If Val(pedidoCompra.nrEmpenhoCP) > 0 Then
                        materialRequisicao(UBound(materialRequisicao)).nrEmpenho = pedidoCompra.nrEmpenhoCP
                    End If
                    materialRequisicao(UBound(materialRequisicao)).NmUnidade = funProcuraSgUnidadeMedidaMaterial(CInt(materialRequisicao(UBound(materialRequisicao)).cdMaterial))
                    With materialRequisicao(UBound(materialRequisicao))
                        .qtdeMaterial = pedidoCompra.qtdeRecebida.ToString()
                        .vlPrecoUnitario = pedidoCompra.vlUnitario.ToString()
                        ' New entries start with zero IPI and no discount.
                        .perIPI = "0"
                        .inDesconto.Value = "N"
                    End With
                    ' At this point indiceMaterial equals the new last slot, so it reads back the
                    ' code just stored.
                    materialRequisicao(UBound(materialRequisicao)).cdClassificacao = funProcuracdClasseReduzida(CInt(materialRequisicao(indiceMaterial).cdMaterial)).ToString()
                    pedidoCompra.qtdeEntregue = pedidoCompra.qtdeRecebida
                End If
            Else
                ' A merge keeps the first row's description, unit, classification and empenho
                ' number. Only the price or the quantity changes, chosen by the row's by-value
                ' flag.
                If pedidoCompra.qtdeRecebida > 0 Then
                    If pedidoCompra.inAutorizacaoCompraPorValor Then
                        materialRequisicao(indiceMaterial).vlPrecoUnitario = (CDec(materialRequisicao(indiceMaterial).vlPrecoUnitario) + pedidoCompra.vlUnitario).ToString()
                    Else
                        materialRequisicao(indiceMaterial).qtdeMaterial = (CDec(materialRequisicao(indiceMaterial).qtdeMaterial) + pedidoCompra.qtdeRecebida).ToString()
                    End If
                    pedidoCompra.qtdeEntregue = pedidoCompra.qtdeRecebida
                End If
            End If
            ' The same condition guards entry creation above, so indiceMaterial is in range
            ' whenever it is used here; when no entry was added it points past the end.
            If pedidoCompra.qtdeRecebida > 0 Then
                ' Runs for each row with something left, using the entry matched or added for it.
                subEmpTrataAlteracao(materialRequisicao(indiceMaterial).cdMaterial,
                                     materialRequisicao(indiceMaterial).nmMaterial,
                                     materialRequisicao(indiceMaterial).qtdeMaterial,
                                     materialRequisicao(indiceMaterial).nrEmpenho,
                                     empenhoMaterial)
            End If
            ' Reset for each row because the flag is declared outside the loop. Without the reset,
            ' one match would make every later row merge into a stale index.
            achou = False
        Next

        Return materialRequisicao
    End Function

    ''' <summary>
    ''' With no rows every material is accepted. Otherwise the material must be in the instrument,
    ''' and for order-based entry it must also be on the order.
    ''' </summary>
    Public Shared Function MaterialEhValido(ByVal codigoAlmoxarifado As Short, _
                                            ByVal codigoUnidadeGestora As Short, _
                                            ByVal codigoMaterial As Integer, _
                                            ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                            ByVal pedido As List(Of clsPedido), _
                                            ByVal tipoEntradaNotaCompra As enumTipoEntradaNotaCompra) As Boolean
        If pedido.Count > 0 Then
            If tipoEntradaNotaCompra = enumTipoEntradaNotaCompra.ncmpPedido Then
                If clsItemPedidoService.MaterialExistePedido(codigoAlmoxarifado, pedido, codigoMaterial) = False Then
                    Return False
                End If
            End If

            If clsInstrumentoContratualService.MaterialExisteInstrumentoContratual(codigoUnidadeGestora, tipoInstrumentoContratual, pedido, codigoMaterial) = False Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Checks each grid entry from index 1 in order and stops at the first failure, writing that
    ''' entry's index to indice so the caller can point at it. The two summary lists are fetched
    ''' once before the loop. With no rows, or no entries beyond slot 0, it returns True.
    ''' </summary>
    Public Shared Function ValidarGravacao(ByVal codigoAlmoxarifado As Short, _
                                           ByVal codigoUnidadeGestora As Short, _
                                           ByVal codigoFornecedor As Integer, _
                                           ByVal numeroNotaFiscal As String, _
                                           ByVal serieNotaFiscal As String, _
                                           ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                           ByVal pedido As List(Of clsPedido), _
                                           ByVal tipoEntradaNotaCompra As enumTipoEntradaNotaCompra, _
                                           ByVal material() As typMaterialRequisicao, _
                                           ByVal editandoNota As Boolean, _
                                           ByRef indice As Integer) As Boolean

        Dim listaPedidosCompra As List(Of clsPedidoViewModel)
        Dim listaInstrumentoContratual As List(Of clsAutorizacaoCompraViewModel)

        If pedido.Count > 0 Then
            listaPedidosCompra = clsItemPedidoService.RetornaListaPedidosCompra(tipoEntradaNotaCompra, pedido)
            listaInstrumentoContratual = clsInstrumentoContratualService.RetornaListaInstrumentosContratuais(tipoInstrumentoContratual, codigoUnidadeGestora, pedido)
            For i = 1 To UBound(material)
                If tipoEntradaNotaCompra = enumTipoEntradaNotaCompra.ncmpPedido Then
                    If clsItemPedidoService.MaterialExistePedido(codigoAlmoxarifado, pedido, CInt(material(i).cdMaterial)) = False Then
                        indice = i
                        Return False
                    End If

                    ' Order-based entry only: the material must be on the order, and the delivered
                    ' total per order must not exceed what was ordered.
                    If QuantidadeDigitadaMaiorQuantidadePedida(codigoAlmoxarifado, TryParseInteger(material(i).cdMaterial), material(i).nmMaterial, listaPedidosCompra, pedido) Then
                        indice = i
                        Return False
                    End If
                End If

                If clsInstrumentoContratualService.MaterialExisteInstrumentoContratual(codigoUnidadeGestora, tipoInstrumentoContratual, pedido, CInt(material(i).cdMaterial)) = False Then
                    indice = i
                    Return False
                End If

                If QuantidadeDigitadaMaiorQuantidadeAutorizada(codigoUnidadeGestora, tipoInstrumentoContratual, TryParseInteger(material(i).cdMaterial), material(i).nmMaterial, listaInstrumentoContratual, pedido) Then
                    indice = i
                    Return False
                End If

                ' Receives the whole array rather than the current index. indice is not set here
                ' before returning False.
                If Not clsInstrumentoContratualService.ValorUnitarioEhValido(codigoAlmoxarifado, codigoFornecedor, numeroNotaFiscal, serieNotaFiscal, material, pedido, editandoNota, indice) Then
                    Return False
                End If
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' For each order and requisition pair, sums qtdeEntregue over that pair's rows with this
    ''' material. It passes the total, with a one-item list holding the pair's first row, to the
    ''' item service. Example: rows of one pair with material 40 delivering 3 and 4 are checked as
    ''' 7. If no row belongs to the pair, the list holds Nothing. Returns True at the first pair
    ''' that exceeds.
    ''' </summary>
    Private Shared Function QuantidadeDigitadaMaiorQuantidadePedida(ByVal codigoAlmoxarifado As Integer, _
                                                                    ByVal codigoMaterial As Integer, _
                                                                    ByVal descricaoMaterial As String, _
                                                                    ByVal listaPedidoCompra As List(Of clsPedidoViewModel), _
                                                                    ByVal pedido As List(Of clsPedido)) As Boolean
        For Each pedidoCompra In listaPedidoCompra
            Dim quantidadeAEntregar As Decimal
            Dim temp As New List(Of clsPedido)

            quantidadeAEntregar = pedido.SumWhere(Function(x) x.nrPedido = pedidoCompra.NumeroPedido _
                                                        And x.nrRequisicao = pedidoCompra.NumeroRequisicao _
                                                        And x.cdMaterial = codigoMaterial, Function(x) x.qtdeEntregue)
            temp.Add(pedido.Where(Function(x) x.nrPedido = pedidoCompra.NumeroPedido And x.nrRequisicao = pedidoCompra.NumeroRequisicao).FirstOrDefault)
            If clsItemPedidoService.QuantidadeDigitadaMaiorQuantidadePedida(codigoAlmoxarifado, codigoMaterial, descricaoMaterial, quantidadeAEntregar, temp) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Uses the same per-group sum as the order check, grouped by instrument year and number. It
    ''' runs only when the LC integration is on, and otherwise always returns False.
    ''' </summary>
    Private Shared Function QuantidadeDigitadaMaiorQuantidadeAutorizada(ByVal codigoUnidadeGestora As Short, _
                                                                        ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                                        ByVal codigoMaterial As Integer, _
                                                                        ByVal descricaoMaterial As String, _
                                                                        ByVal listaInstrumentoContratual As List(Of clsAutorizacaoCompraViewModel), _
                                                                        ByVal pedido As List(Of clsPedido)) As Boolean
        If glbSistema.IntegracaoLC.Integrado Then
            For Each pedidoCompra In listaInstrumentoContratual
                Dim quantidadeAEntregar As Decimal
                Dim temp As New List(Of clsPedido)

                quantidadeAEntregar = pedido.SumWhere(Function(x) x.dtAnoAutorizacao = pedidoCompra.AnoInstrumentoContratual And x.nrAutorizacao = pedidoCompra.NumeroInstrumentoContratual And x.cdMaterial = codigoMaterial, Function(x) x.qtdeEntregue)
                temp.Add(pedido.Where(Function(x) x.dtAnoAutorizacao = pedidoCompra.AnoInstrumentoContratual And x.nrAutorizacao = pedidoCompra.NumeroInstrumentoContratual).FirstOrDefault)
                If clsInstrumentoContratualService.QuantidadeDigitadaMaiorQuantidadeAutorizada(codigoUnidadeGestora, tipoInstrumentoContratual, codigoMaterial, descricaoMaterial, quantidadeAEntregar, temp) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Saves only the rows of the one material passed in, so the caller calls it once per material.
    ''' For order-based rows with a positive delivered quantity on a new note, funIntLicitacaoNota
    ''' runs first and a zero return stops with False; the order item, delivered item and
    ''' note-to-order link are then written even when the quantity is zero. Direct rows are written
    ''' only with a positive quantity. Rows written before a failure stay written.
    ''' </summary>
    Public Shared Function Gravar(ByVal codigoAlmoxarifado As Short,
                                  ByVal codigoFornecedor As Integer,
                                  ByVal numeroNotaFiscal As String,
                                  ByVal serieNotaFiscal As String,
                                  ByVal codigoMaterial As Integer,
                                  ByVal dataEmissao As Date,
                                  ByVal pedido As List(Of clsPedido),
                                  ByVal editandoNota As Boolean,
                                  ByVal tipoEntradaNotaEntrada As enumTipoEntradaNotaCompra) As Boolean

        If pedido.Count > 0 Then
            For Each pedidoGrava In pedido
                If tipoEntradaNotaEntrada = enumTipoEntradaNotaCompra.ncmpPedido Then
                    If TryParseDecimal(pedidoGrava.qtdeEntregue) > 0 And codigoMaterial = pedidoGrava.cdMaterial Then
                        ' Editing an existing note skips the integration call but still writes the
                        ' local records below.
                        If Not editandoNota Then
                            Dim quantidade = pedidoGrava.qtdeEntregue
                            ' The code comes from the first seven characters of nmMaterial, which
                            ' matches the zero-padded prefix InsereDados writes. Lot and item are
                            ' passed as 0 on this path.
                            If funIntLicitacaoNota(codigoAlmoxarifado,
                                                   pedidoGrava.nrPedido,
                                                   TryParseInteger(Mid(pedidoGrava.nmMaterial, 1, 7), 0),
                                                   quantidade,
                                                   pedidoGrava.dtAnoAutorizacao,
                                                   pedidoGrava.nrAutorizacao,
                                                   codigoFornecedor,
                                                   0,
                                                   0) = 0 Then
                                Return False
                            End If
                        End If
                    End If

                    ' Runs whenever the material matches, even with nothing delivered, so order
                    ' rows are recorded with zero quantities too.
                    If codigoMaterial = pedidoGrava.cdMaterial Then
                        clsItemPedidoService.Alterar(codigoAlmoxarifado,
                                                     pedidoGrava.nrPedido,
                                                     pedidoGrava.nrRequisicao,
                                                     pedidoGrava.cdMaterial,
                                                     pedidoGrava.qtdeEntregue,
                                                     dataEmissao)

                        clsItemEntregueService.Gravar(enumTipoEntradaNotaCompra.ncmpPedido,
                                                      codigoAlmoxarifado,
                                                      numeroNotaFiscal,
                                                      serieNotaFiscal,
                                                      codigoFornecedor,
                                                      pedidoGrava.nrPedido,
                                                      pedidoGrava.nrRequisicao,
                                                      pedidoGrava.cdMaterial,
                                                      pedidoGrava.qtdeEntregue,
                                                      pedidoGrava.dtAnoAutorizacao,
                                                      pedidoGrava.nrAutorizacao,
                                                      pedidoGrava.LoteAC,
                                                      pedidoGrava.nrItemAC)
                        clsNotaFiscalPedidoService.Gravar(codigoAlmoxarifado, numeroNotaFiscal, serieNotaFiscal, codigoFornecedor, pedidoGrava.nrPedido)
                    End If
                Else
                    If TryParseDecimal(pedidoGrava.qtdeEntregue) > 0 And codigoMaterial = pedidoGrava.cdMaterial Then
                        If Not editandoNota Then
                            Dim quantidade = pedidoGrava.qtdeEntregue
                            ' Direct entry passes the row's own code, lot and item instead.
                            If funIntLicitacaoNota(codigoAlmoxarifado,
                                                   pedidoGrava.nrPedido,
                                                   pedidoGrava.cdMaterial,
                                                   quantidade,
                                                   pedidoGrava.dtAnoAutorizacao,
                                                   pedidoGrava.nrAutorizacao,
                                                   codigoFornecedor,
                                                   pedidoGrava.LoteAC,
                                                   pedidoGrava.nrItemAC) = 0 Then
                                Return False
                            End If
                        End If

                        clsItemEntregueService.Gravar(enumTipoEntradaNotaCompra.ncmpDiretoFornecedor,
                                                      codigoAlmoxarifado,
                                                      numeroNotaFiscal,
                                                      serieNotaFiscal,
                                                      codigoFornecedor,
                                                      pedidoGrava.nrPedido,
                                                      pedidoGrava.nrRequisicao,
                                                      pedidoGrava.cdMaterial,
                                                      pedidoGrava.qtdeEntregue,
                                                      pedidoGrava.dtAnoAutorizacao,
                                                      pedidoGrava.nrAutorizacao,
                                                      pedidoGrava.LoteAC,
                                                      pedidoGrava.nrItemAC)
                    End If
                End If
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reverses each row. The integration delete runs first, and a zero return stops with False
    ''' before the note-to-order link is removed. Then the order item is reversed and the delivered
    ''' item deleted. Unlike Gravar, every row is processed whatever its material or entry type, and
    ''' rows reversed before a failure stay reversed.
    ''' </summary>
    Public Shared Function Excluir(ByVal codigoAlmoxarifado As Short, _
                                   ByVal codigoFornecedor As Integer, _
                                   ByVal numeroNotaFiscal As String, _
                                   ByVal serieNotaFiscal As String, _
                                   ByVal pedido As List(Of clsPedido)) As Boolean

        For Each pedidoGrava In pedido
            If funIntLicitacaoExcluiNota(codigoAlmoxarifado,
                                     pedidoGrava.nrPedido,
                                     pedidoGrava.cdMaterial,
                                     pedidoGrava.qtdeEntregue,
                                     pedidoGrava.dtAnoAutorizacao,
                                     pedidoGrava.nrAutorizacao,
                                     codigoFornecedor,
                                     pedidoGrava.LoteAC,
                                     pedidoGrava.nrItemAC) = 0 Then
                Return False
            End If
            clsItemPedidoService.Estornar(codigoAlmoxarifado,
                                        pedidoGrava.nrPedido,
                                        pedidoGrava.nrRequisicao,
                                        pedidoGrava.cdMaterial,
                                        pedidoGrava.qtdeEntregue)

            clsItemEntregueService.Excluir(codigoAlmoxarifado,
                                           numeroNotaFiscal,
                                           serieNotaFiscal,
                                           codigoFornecedor,
                                           pedidoGrava.nrPedido,
                                           pedidoGrava.nrRequisicao,
                                           pedidoGrava.cdMaterial,
                                           pedidoGrava.dtAnoAutorizacao,
                                           pedidoGrava.nrAutorizacao,
                                           pedidoGrava.LoteAC,
                                           pedidoGrava.nrItemAC)
        Next

        ' Removed once after all rows, keyed by the note alone.
        clsNotaFiscalPedidoService.Excluir(codigoAlmoxarifado, numeroNotaFiscal, serieNotaFiscal, codigoFornecedor)
        Return True
    End Function

    ''' <summary>
    ''' Picks the F2 lookup. With rows, it opens the order-item lookup when any row carries an order
    ''' number, and the instrument lookup otherwise. With no rows, it opens a paginated material
    ''' table chosen by note type, and any type other than insumos or consumo gets the third table.
    ''' </summary>
    Public Shared Sub ConsultaF2Material(ByVal Form As ISUForm, _
                                         ByVal tipoNotaCompra As enumTipoNotaCompra, _
                                         ByVal codigoAlmoxarifado As Short, _
                                         ByVal codigoFornecedor As Integer, _
                                         ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                         ByVal codigoUnidadeGestora As Short, _
                                         ByVal pedido As List(Of clsPedido))

        If pedido.Count > 0 Then
            If pedido.Exists(Function(x) Not String.IsNullOrWhiteSpace(x.nrPedido)) Then
                clsItemPedidoService.ConsultaF2Material(Form, tipoNotaCompra, codigoAlmoxarifado, pedido)
            Else
                clsInstrumentoContratualService.ConsultaF2Material(Form, codigoFornecedor, tipoInstrumentoContratual, codigoUnidadeGestora, pedido)
            End If
        Else
            If tipoNotaCompra = enumTipoNotaCompra.ncmpInsumos Then
                sugConsultaTabelaPaginada(Form, enuConsultaTabelaPaginada.EntradaMaterialCompra, True)
            ElseIf tipoNotaCompra = enumTipoNotaCompra.ncmpConsumo Then
                sugConsultaTabelaPaginada(Form, enuConsultaTabelaPaginada.EntradaMaterialConsumo, True)
            Else
                sugConsultaTabelaPaginada(Form, enuConsultaTabelaPaginada.EntradaMaterialCompraInsumos, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks a single typed quantity. With no rows it always passes. Otherwise it fails when the
    ''' quantity exceeds the ordered quantity (order-based entry only) or the authorized quantity.
    ''' </summary>
    Public Shared Function QuantidadeMaterialEhValido(ByVal codigoUnidadeGestora As Short, _
                                                      ByVal codigoAlmoxarifado As Integer, _
                                                      ByVal tipoInstrumentoContratual As enuTpInstrumentoContratual, _
                                                      ByVal codigoMaterial As Integer, _
                                                      ByVal descricaoMaterial As String, _
                                                      ByVal quantidadeDigitada As Decimal, _
                                                      ByVal tipoEntradaNotaEntrada As enumTipoEntradaNotaCompra, _
                                                      ByVal pedido As List(Of clsPedido)) As Boolean

        If pedido.Count > 0 Then
            If tipoEntradaNotaEntrada = enumTipoEntradaNotaCompra.ncmpPedido Then
                If clsItemPedidoService.QuantidadeDigitadaMaiorQuantidadePedida(codigoAlmoxarifado, codigoMaterial, descricaoMaterial, quantidadeDigitada, pedido) Then
                    Return False
                End If
            End If

            If clsInstrumentoContratualService.QuantidadeDigitadaMaiorQuantidadeAutorizada(codigoUnidadeGestora, tipoInstrumentoContratual, codigoMaterial, descricaoMaterial, quantidadeDigitada, pedido) Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Any nonzero value converts to True in the If and gives direct-from-supplier entry; only 0
    ''' gives order-based entry. Example: 1 or -1 both give ncmpDiretoFornecedor.
    ''' </summary>
    Public Shared Function RetornaTipoEntradaNotaCompra(ByVal entradaNota As Short) As enumTipoEntradaNotaCompra
        If entradaNota Then
            Return enumTipoEntradaNotaCompra.ncmpDiretoFornecedor
        End If
        Return enumTipoEntradaNotaCompra.ncmpPedido
    End Function

    ''' <summary>
    ''' A null or empty series becomes a single space; any other value, including whitespace, is
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function RetornaFormatacaoCampoNumeroSerie(ByVal serieNotaFiscal As String) As String
        If Not String.IsNullOrEmpty(serieNotaFiscal) Then
            Return serieNotaFiscal
        End If
        Return " "
    End Function

End Class
