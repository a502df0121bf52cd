' Backs a screen that cancels the pending receipt of stock transfers. It loads transfers with
' their materials and lots from clsCancelTransfRepository, serves their cells to grids by 1-based
' row and column, and keeps selection and sort order in memory. CarregaTransferencias fills
' _listaTransf for a filter. ValidaGravacao reloads the same data and checks every selected
' transfer against it, and Grava then writes the cancellation inside database transactions. For a
' saved cancellation, CarregaCancelamento loads the header and its transfer, which Imprime prints
' and Estorna reverses; most members read _listaTransf, so a load call must come before the fetch,
' sort, selection and save calls.
Option Strict On
Option Explicit On

Imports CM.Comum
Imports [AS].Comum
Imports [AS].Comum.clsString
Imports SULibrary.modSUFDLIB
Imports SULibrary.modSUSQL


Public Class clsCancelTransf
    ''' <summary>
    ''' Transfers shown on screen: Nothing before the first load, an empty list after Limpa, and the
    ''' saved cancellation's transfer after CarregaCancelamento.
    ''' </summary>
    Private _listaTransf As clsListaCancelTransf
    ''' <summary>
    ''' Filter of the last completed load; a new search is compared with it to skip reloading, and
    ''' it is set to Nothing to force the next load.
    ''' </summary>
    Private _filtro As clsCancelTransfFiltroObject

    ''' <summary>
    ''' Last sorted column and direction of each grid, kept so that a repeated click on the same
    ''' column flips between ascending and descending.
    ''' </summary>
    Private _ordenacaoTransf As New OrdenacaoTransf
    Private _ordenacaoMat As New OrdenacaoMaterial
    Private _CabecalhoCancelTransf As clsCancelTransfCabecalhoObject


#Region "Propriedades"

    Public Property CabecalhoCancelTransf As clsCancelTransfCabecalhoObject
        Get
            Return _CabecalhoCancelTransf
        End Get
        Set(value As clsCancelTransfCabecalhoObject)
            _CabecalhoCancelTransf = value
        End Set
    End Property

    ''' <summary>
    ''' Returns zero while no list has been loaded, so a grid can be sized before the first search.
    ''' </summary>
    Public ReadOnly Property QuantTransferencias As Integer
        Get
            If IsNothing(_listaTransf) Then
                Return 0
            Else
                Return _listaTransf.RetornaNumeroRegistros
            End If
        End Get
    End Property

    ''' <summary>
    ''' Column numbers come from the private enums, which start at 1; this returns 1, the
    ''' selection/status column of the transfer grid.
    ''' </summary>
    Public Shared ReadOnly Property ColunaStatus() As Short
        Get
            Return CShort(enuColTransf.SelecionadoStatus)
        End Get
    End Property

    ''' <summary>
    ''' Returns 6, the position of the pending quantity among the lot grid columns.
    ''' </summary>
    Public Shared ReadOnly Property ColunaQuantidadePendente() As Short
        Get
            Return CShort(enuColLote.QuantPendente)
        End Get
    End Property

    ''' <summary>
    ''' Grid rows are 1-based, so one is subtracted before indexing the list; the other accessors
    ''' below follow the same rule for every index they take.
    ''' </summary>
    Public Default ReadOnly Property QuantMateriaisTransferencia(ByVal pRowIndexTransf As Integer) As Integer
        Get
            Return _listaTransf.RetornaItemListaPorIndice(pRowIndexTransf - 1).ListaMateriais.Count
        End Get
    End Property

    ''' <summary>
    ''' Both the transfer index and the material index are 1-based and are adjusted before the
    ''' nested lookup.
    ''' </summary>
    Public ReadOnly Property QuantLotes(ByVal pIndexTransf As Integer, ByVal pindexMaterial As Integer) As Integer
        Get
            Return _listaTransf.RetornaItemListaPorIndice(pIndexTransf - 1).ListaMateriais(pindexMaterial - 1).ListaLotes.Count
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Tab indices of the main screen: Filtros is 0 and Transferencias is 1, the value
    ''' AbaTransferencias compares against.
    ''' </summary>
    Public Enum enuAbasPrincipal As Short
        Filtros
        Transferencias
    End Enum

    Public Enum enuAbasMaterial As Short
        Material
        Observacao
    End Enum

    ''' <summary>
    ''' Numbered from 1 to match the grid columns, so a Short column number from the grid casts
    ''' straight to these members.
    ''' </summary>
    Private Enum enuColTransf As Short
        SelecionadoStatus = 1
        Almoxarifado
        DescricaoAlmoxarifado
        NumeroTransf
        DataEmissao
        DataMovimento
    End Enum

    Private Enum enuColMaterial As Short
        Codigo = 1
        Descricao
        UnidadeMedida
        QuantOriginal
        QuantTransferida
        QuantPendente
    End Enum

    ''' <summary>
    ''' Lot columns follow the same order as the material columns, with lot number and dates in
    ''' place of code, description and unit.
    ''' </summary>
    Private Enum enuColLote As Short
        Lote = 1
        DataValidade
        DataFabricacao
        QuantOriginal
        QuantTransferida
        QuantPendente
    End Enum

    ''' <summary>
    ''' Sort state of one grid; Col starts at the enum default of 0, which matches no column, so the
    ''' first click on any column sorts ascending.
    ''' </summary>
    Private Class OrdenacaoTransf
        Friend Property Asc() As Boolean = False
        Friend Property Col() As enuColTransf
    End Class

    Private Class OrdenacaoMaterial
        Friend Property Asc() As Boolean = False
        Friend Property Col() As enuColMaterial
    End Class

#Region "Métodos"

    ''' <summary>
    ''' Carrega na lista de transferencias com um destino em comum, aquelas que ainda possuam registros não recebidos.
    ''' </summary>
    Friend Sub CarregaTransferencias(ByVal almoxOrigem As Short, ByVal almoxDestino As String, ByVal documentnoTransf As String, _
                                     ByVal dataMovimento As Date, ByVal pSomenteValidos As Boolean, _
                                     ByVal pSomenteParciais As Boolean, ByVal codigoMaterial As Integer)

        ' The filter object is built on every call, whether or not a reload follows.
        Dim filtroLocal As clsCancelTransfFiltroObject = _
            MontaFiltro(almoxOrigem, almoxDestino, documentnoTransf, dataMovimento, pSomenteValidos, pSomenteParciais, codigoMaterial)
        ' Queries only when nothing has been loaded yet or a criterion differs, as decided by the
        ' filter object's Equals; repeating the same search keeps the current list with its
        ' selection and sort.
        If IsNothing(_filtro) OrElse AlterouFiltro(filtroLocal) Then

            _filtro = filtroLocal
            Using prg As New frmASGenericProgress("Carregando transferências com recebimento pendente...", True, True)
                _listaTransf = RetornaListaTransferencias(_filtro, False, prg)
            End Using

            ' RetornaListaTransferencias returns Nothing when the progress dialog is cancelled;
            ' clearing _filtro makes the next call query again even with the same criteria.
            If IsNothing(_listaTransf) Then
                _filtro = Nothing
                LancaMsgInterrupcao("Não há recebimentos de transferência a serem cancelados.", Nothing)
            End If

        End If

    End Sub

    Private Function AlterouFiltro(ByVal pFiltro As clsCancelTransfFiltroObject) As Boolean
        ' A difference is decided by clsCancelTransfFiltroObject.Equals against the stored filter,
        ' not by reference.
        Return Not pFiltro.Equals(_filtro)
    End Function

    Private Function MontaFiltro(ByVal pAlmoxOrigem As Short, ByVal pAlmoxDestino As String, ByVal pDocumentnoTransf As String, _
                                 ByVal pDataMovimento As Date, ByVal pSomenteValidos As Boolean, ByVal pSomenteParciais As Boolean, ByVal codigoMaterial As Integer) _
                                 As clsCancelTransfFiltroObject

        Return New clsCancelTransfFiltroObject(pSomenteValidos, pSomenteParciais, pAlmoxOrigem,
                                               pAlmoxDestino, pDocumentnoTransf, pDataMovimento, codigoMaterial)

    End Function

    ''' <summary>
    ''' Builds the id list used only during save validation: for selected transfers with
    ''' IdTransfEnvio 7 and 12 it returns "7,12"; outside validation it returns an empty string.
    ''' </summary>
    Private Function MontaIdsTransfValidar(isValidacaoGrava As Boolean) As String
        If Not isValidacaoGrava Then
            Return String.Empty
        End If

        Dim retorno As String

        ' The flag turns True after the first id is added, so commas go only between ids.
        Dim primeiro As Boolean = False
        For Each item In _listaTransf.Selecionados
            If primeiro Then
                retorno &= ","
            End If
            retorno &= item.IdTransfEnvio

            primeiro = True
        Next

        Return retorno
    End Function

    ''' <summary>
    ''' Retorna as transferências, seus materiais relacionados e seus respectivos lotes pendentes de recebimento, ou seja, cuja Qtd Transferida
    ''' seja menor que a Qtd Original da transf.
    ''' </summary>
    Private Function RetornaListaTransferencias(ByVal filtro As clsCancelTransfFiltroObject, _
                                        ByVal isValidacaoGrava As Boolean, _
                                        ByVal prg As frmASGenericProgress) _
                                        As clsListaCancelTransf

        prg.Status("Carregando transferências")

        '----------- Carrega as transferências válidas/inválidas que possuem recebimento pendente válido/inválido ------------

        Dim listaLocal As clsListaCancelTransf = _
            clsCancelTransfRepository.MontaListaTransferenciasCancelamento(filtro.CodigoAlmoxarifadoOrigem, filtro.CodigoAlmoxarifadoDestino, _
                filtro.DocumentoTransferencia, filtro.CodigoMaterial, filtro.DataMovimento, _
                filtro.SomenteValidos, MontaIdsTransfValidar(isValidacaoGrava))


        ' The repository query receives every filter field except SomenteParciais, which is
        ' applied further down, plus the id list when the call comes from save validation.
        If Not listaLocal.PossuiRegistros Then
            LancaMsgInterrupcao("Não há recebimentos de transferência a serem cancelados.", Nothing)
        End If

        If prg.Cancelado Then
            Return Nothing
        End If

        '----------- Carrega os materiais de cada transferência que possuem saldo pendente de recebimento --------------------------
        prg.SetTotalProgress(listaLocal.RetornaNumeroRegistros())
        prg.Status("Carregando materiais com saldo a cancelar")
        For Each transf As clsCancelTransfObject In listaLocal.ToList
            prg.IncProgressByOne()

            transf.ListaMateriais = clsCancelTransfRepository.MontaListaMateriaisTransferencia(transf.CodigoAlmoxarifadoOrigem, transf.NumeroTransferencia)

            For Each material In transf.ListaMateriais
                material.ListaLotes = _
                    clsCancelTransfRepository.MontaListaLotesMaterialTransferencia(transf.CodigoAlmoxarifadoOrigem, transf.NumeroTransferencia, material)
            Next

            ' Cancellation is checked after each whole transfer, so the transfer in progress
            ' finishes loading before the partly filled list is dropped.
            If prg.Cancelado Then
                Return Nothing
            End If

        Next

        '----------- Removemos todos os itens com recebimento pendente total, caso necessário -----------------------------------
        If filtro.SomenteParciais Then
            ' The partial-only filter runs after materials and lots are attached to every
            ' transfer, and it may leave the list empty, which is reported again.
            listaLocal.RemoveWhere(Function(x) Not x.RecebimentoParcial)

            If Not listaLocal.PossuiRegistros Then
                LancaMsgInterrupcao("Não há recebimentos de transferência a serem cancelados.", Nothing)
            End If
        End If

        Return listaLocal
    End Function

    Friend ReadOnly Property AbaTransferencias(ByVal pAba As Short) As Boolean
        Get
            Return pAba = enuAbasPrincipal.Transferencias
        End Get
    End Property

    ''' <summary>
    ''' Retorna a transferência a ser exibida em detalhes quando já foi feito pelo menos uma vez cancelamento da transf
    ''' </summary>
    Private Function RetornaTransferenciaCancelamentoGravado(ByVal pCodigoAlmox As Short, ByVal pNumeroDocumento As String) _
        As clsListaCancelTransf

        ' A saved cancellation is loaded as a list, but only its first item receives materials and
        ' lots here.
        Dim listaLocal As clsListaCancelTransf = clsCancelTransfRepository.RetornaTransferenciaCancelamentoGravado(pCodigoAlmox, pNumeroDocumento)

        '----------- Carregamos os materiais de cada transf ----------------------
        With listaLocal.First
            .ListaMateriais = clsCancelTransfRepository.MontaListaMateriaisTransferencia(pCodigoAlmox, .NumeroTransferencia)

            'carregamos os lotes de cada material
            For Each material In listaLocal.First.ListaMateriais
                material.ListaLotes = clsCancelTransfRepository.MontaListaLotesMaterialTransferencia(.CodigoAlmoxarifadoOrigem, .NumeroTransferencia, material)
            Next
        End With

        Return listaLocal

    End Function

    ''' <summary>
    ''' Imprime o cancelamento com as informações gravadas do mesmo
    ''' </summary>
    Friend Sub Imprime(ByVal pCodigoAlmox As Short, ByVal pNumeroDocumento As String)

        ' The print only reads what was saved under this warehouse and document number.
        If Not clsCancelTransfRepository.ExisteCancelamento(pCodigoAlmox, pNumeroDocumento) Then
            LancaMsgInterrupcao("Cancelamento do Recebimento da Transferência não encontrato.", Nothing)
        End If

        ' Print formatting is set up before the three queries load and the document is generated;
        ' each Boolean result goes through TrataBoolEx.
        TrataBoolEx(supInicializaImpressaoFormatacao(39, 1, 0, "", 0, False))

        clsCancelTransfRepository.CarregaQuery30(pCodigoAlmox, pNumeroDocumento)
        clsCancelTransfRepository.CarregaQuery31(pCodigoAlmox, pNumeroDocumento)
        clsCancelTransfRepository.CarregaQuery32(pCodigoAlmox, pNumeroDocumento)

        TrataBoolEx(funFDGeraDocumento(False))
    End Sub

    Friend Sub Limpa()
        ' Resets to an empty list rather than Nothing, and clears both sort states and the filter
        ' so the next CarregaTransferencias call always queries again.
        _listaTransf = New clsListaCancelTransf
        _ordenacaoTransf = New OrdenacaoTransf
        _ordenacaoMat = New OrdenacaoMaterial
        _filtro = Nothing
    End Sub

    Friend Function FetchMaterial(pRow As Integer, pCol As Short, pRowTransferencia As Integer) As String
        ' pRowTransferencia and pRow are 1-based rows of the transfer grid and the material grid.
        Dim material As clsCancelTransfMaterialObject = _
            _listaTransf.RetornaItemListaPorIndice(pRowTransferencia - 1).ListaMateriais(pRow - 1)

        Select Case CType(pCol, enuColMaterial)

            Case enuColMaterial.Codigo
                Return material.CodigoMaterial.ToString

            Case enuColMaterial.Descricao
                Return material.DescricaoMatrial

            Case enuColMaterial.UnidadeMedida
                Return material.SiglaUnidademedida

            Case enuColMaterial.QuantOriginal
                ' All three quantity columns pass 4 to FmtMoeda as its decimal places argument.
                Return FmtMoeda(material.QuantidadeoTransferencia, 4)

            Case enuColMaterial.QuantTransferida
                Return FmtMoeda(material.QuantidadeRecebida, 4)

            Case enuColMaterial.QuantPendente
                Return FmtMoeda(material.QuantidadeDevolver, 4)

            ' Column numbers outside the enum reach no Return, so the function yields Nothing for
            ' them.
            Case Else
                material = Nothing
        End Select
    End Function

    ''' <summary>
    ''' Valida os dados a serem gravados no cancelamento
    ''' </summary>
    Friend Sub ValidaGravacao(ByVal pAlmoxOrigem As Short, ByVal pAlmoxDestino As String, ByVal pDocumentnoTransf As String, ByVal pDataMovimento As Date, _
                              ByVal codigoMaterial As Integer, _
                              ByVal prg As frmASGenericProgress)

        ' Saving needs a loaded, non-empty list with at least one transfer selected.
        If IsNothing(_listaTransf) OrElse Not _listaTransf.PossuiRegistros OrElse _
            _listaTransf.Selecionados.Count = 0 Then

            LancaMsgInterrupcao("Não há registros selecionados para gravação.", Nothing)
        End If

        '-------- Carregamos novamente a lista de transferências, para comparar com a lista na tela --------------------
        Dim listaAVerificar As clsListaCancelTransf = RetornaListaTransferencias(MontaFiltro(pAlmoxOrigem, pAlmoxDestino, pDocumentnoTransf, pDataMovimento, _
                                                                                             False, False, codigoMaterial), True, prg)

        ' The reload just above turns off both the valid-only and partial-only options and passes
        ' True, so the query is limited to the selected ids and each selected transfer can be
        ' compared with the current database state.
        If prg.Cancelado Then
            LancaMsgInterrupcao("Gravação cancelada.", Nothing)
        End If

        '-------- Verificamos se as transferências selecionadas ainda possuem saldo de recebimento pendente --------------
        prg.Status("Validando registros selecionados para gravação")
        ' Progress counts the selected transfers only, one step per transfer checked.
        prg.SetTotalProgress(_listaTransf.Selecionados.Count)

        For Each transf As clsCancelTransfObject In _listaTransf.Selecionados

            prg.IncProgressByOne()
            ' Matching uses clsCancelTransfObject.Equals, since the on-screen list and the
            ' reloaded list hold separately loaded objects.
            Dim transfAverificar As clsCancelTransfObject = listaAVerificar.Find(Function(x) x.Equals(transf))

            If IsNothing(transfAverificar) Then
                LancaMsgInterrupcao(String.Format("Transferência {0} não pode ser cancelada. Verifique se ela ainda possui saldo pendente de recebimento.", _
                                                    transf.NumeroTransferencia), Nothing)
            End If

            ' A transfer that still exists but whose status is no longer Ok is rejected, with its
            ' current status description in the message.
            If transfAverificar.Status <> clsCancelTransfObject.enuStatusCancelTransf.Ok Then
                LancaMsgInterrupcao(String.Format("Transferência {0} não pode ser cancelada devido à seguinte situação: {1}.", _
                                                    transf.NumeroTransferencia, transfAverificar.DescricaoStatus), Nothing)
            End If

            For Each materialAVerificar In transf.ListaMateriais

                ' Each on-screen material must still be among the reloaded materials of the same
                ' transfer, matched by the material object's Equals.
                Dim material As clsCancelTransfMaterialObject = transfAverificar.ListaMateriais.Find(Function(x) x.Equals(materialAVerificar))

                If IsNothing(material) Then
                    LancaMsgInterrupcao(String.Format("Transferência {0} não pode ser cancelada. Verifique se o seguinte material possui saldo pendente de recebimento: {1} {2}.", _
                                                transf.NumeroTransferencia, vbNewLine, materialAVerificar.ToString), Nothing)
                End If

                ' Any change in the pending quantity rejects the transfer, e.g. 10 on screen
                ' against 8 reloaded.
                If material.QuantidadeDevolver <> materialAVerificar.QuantidadeDevolver Then
                    LancaMsgInterrupcao(String.Format("Transferência {0} não pode ser cancelada. O seguinte material teve seu saldo de recebimento alterado: {1} {2}", _
                                                    transf.NumeroTransferencia, vbNewLine, materialAVerificar.ToString), Nothing)
                End If

                ' Each material also goes through funVerificaMaterial, and its Boolean result goes
                ' through TrataBoolEx.
                TrataBoolEx(funVerificaMaterial(materialAVerificar.CodigoMaterial))
            Next

            ' The operation value is the sum of pending quantity times the average cost of the
            ' origin warehouse; two materials of 500,000 units at a cost of 1,000 give
            ' 1,000,000,000, which already reaches the limit.
            If clsMath.IsMaiorIgual(transf.ListaMateriais.Sum(Function(x) (x.QuantidadeDevolver * funProcuravlCustoMedioSaldo(transf.CodigoAlmoxarifadoOrigem, x.CodigoMaterial))), 1000000000D) Then
                LancaMsgInterrupcao("O valor total da operação não pode ser maior ou igual a 1.000.000.000, 0.", Nothing)
            End If

            If prg.Cancelado Then
                LancaMsgInterrupcao("Gravação cancelada.", Nothing)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Carrega o cancelamento já gravado para detalhá-lo e também fazer um posterior estorno. Se não houver NumeroDocumento, é um cancelamento novo.
    ''' </summary>
    ''' <param name="pNumeroDocumento">String vazia ou preenchida com o número do documento. Será gerado pelo sistema se for vazio.</param>
    Friend Sub CarregaCancelamento(pCodigoAlmox As Short, pNumeroDocumento As String)

        ' The header is replaced on every call, becoming Nothing when no saved cancellation
        ' matches.
        CabecalhoCancelTransf = clsCancelTransfRepository.CarregaCancelamentoGravado(pCodigoAlmox, pNumeroDocumento)

        ' Without a header the previous _listaTransf is kept unchanged.
        If Not CabecalhoCancelTransf Is Nothing Then
            _listaTransf = RetornaTransferenciaCancelamentoGravado(pCodigoAlmox, pNumeroDocumento)
        End If
    End Sub

    ''' <summary>
    ''' Grava o cancelamento do recebimento da transferência de sua tela.
    ''' </summary>
    Friend Sub Grava(ByVal pMenu As Object, ByVal pObservacao As String, pDataMovimento As Date, ByVal pDataEmissao As Date, _
                     ByVal pCodigoAlmoxOrigem As Short, _
                     ByVal prg As frmASGenericProgress, _
                     setaRowIndex As Action(Of Integer), _
                     ByRef mensagem As String, _
                     ByRef listaDocumentosGravados As List(Of String))

        prg.Status("Gravando")

        Dim nLanca As Integer = 0

        ' Two separate transactions: the first reserves a block of entry numbers sized by
        ' RetornaNumeroLancamentos and commits before any cancellation is written, so that number
        ' stays used even if the second transaction rolls back.
        supBeginTrans()

        Try
            nLanca = CInt(funAtualizanrLancamento(RetornaNumeroLancamentos))
            supCommitTrans()

        Catch ex As Exception
            supRollback()
            Throw
        End Try

        ' The caller's list is replaced with a new one, which the repository fills with the
        ' document numbers it writes.
        listaDocumentosGravados = New List(Of String)

        supBeginTrans()

        Try
            ' The progress dialog and the setaRowIndex callback are passed through to the
            ' repository, which performs the whole write.
            clsCancelTransfRepository.Grava(pMenu, pObservacao, pDataMovimento, pDataEmissao, _listaTransf, nLanca, pCodigoAlmoxOrigem, listaDocumentosGravados, prg, setaRowIndex)

            supCommitTrans()

        Catch ex As Exception
            supRollback()
            Throw
        End Try

        ' With documents 15 and 16 the message reads the success line, "Número do Documento:",
        ' then 15 and 16 on their own lines, a blank line and the print question.
        mensagem = String.Format("Cancelamento gravado com sucesso. {0}Número do Documento:{0}", vbNewLine)

        For Each numero In listaDocumentosGravados
            mensagem &= numero & vbNewLine
        Next

        mensagem &= vbNewLine & "Deseja imprimir?"

    End Sub

    ''' <summary>
    ''' Estorna o cancelamento do recebimento da transferência
    ''' </summary>
    Friend Sub Estorna()

        ' Needs CarregaCancelamento to have filled CabecalhoCancelTransf and _listaTransf;
        ' glbDtEstorno and glbJustificativaEstorno are read after funCarregaTelaDadosEstorno is
        ' called with the movement date.
        TrataBoolEx(funCarregaTelaDadosEstorno(CabecalhoCancelTransf.DataMovimento))

        Dim pAlmoxDestino As Short = clsAlmoxarifadoRepository.CodigoAlmoxarifadoTransferencia
        ' Materials come from the first transfer only, matching how a saved cancellation is
        ' loaded.
        Dim arMaterial() As typMaterialRequisicao = _
            clsCancelTransfRepository.MontaArrayMateriaisFromLista(_listaTransf.First.ListaMateriais)
        ' One-element array passed to the exclusion check and then to the repository's reversal
        ' call.
        Dim arLocalMaterial(0) As typTranMaterialLocalFisico

        '------------------ verifica se a transferência pode ser excluída ---------------------------
        TrataBoolEx(funVerificaExclusaoTransferencia(arMaterial, arLocalMaterial, CabecalhoCancelTransf.CodigoAlmoxarifadoOrigem, pAlmoxDestino, _
                                                     CabecalhoCancelTransf.DataMovimento.ToString, CabecalhoCancelTransf.NumeroDocumento, "do Cancelamento do Recebimento da Transferência"))

        '------------------ verifica as contas Débito e Crédito que não pertencem ao Almoxarifado/Grupo do material ---------------------------

        TrataBoolEx(funValidaContasLancamentoContabilTransferencia(New clsEngrenagemCM(), CDate(glbDtEstorno), pAlmoxDestino, _
                                                                   CabecalhoCancelTransf.CodigoAlmoxarifadoOrigem, CabecalhoCancelTransf.NumeroDocumento, _
                                                                   arMaterial, True, _
                                                                   DateDiff("yyyy", CDate(glbDtEstorno), _
                                                                            CabecalhoCancelTransf.DataMovimento) <> 0))

        ' Both checks above run before the transaction opens; the last argument of the accounts
        ' check is True when the reversal date and the movement date fall in different calendar
        ' years, because DateDiff with "yyyy" counts year boundaries crossed.
        supBeginTrans()
        Try


            ' The header, the list, the reversal date and justification, and both arrays built
            ' above all go to the repository inside one transaction.
            clsCancelTransfRepository.Estorna(CabecalhoCancelTransf, _listaTransf, CDate(glbDtEstorno), glbJustificativaEstorno, arMaterial, arLocalMaterial)

            supCommitTrans()

        Catch ex As Exception
            supRollback()
            Throw
        End Try
    End Sub

    Friend Function Observacao(ByVal pLinha As Integer) As String
        ' pLinha is a 1-based row of the transfer grid.
        Return _listaTransf.RetornaItemListaPorIndice(pLinha - 1).Observacao
    End Function

    Friend Sub OrdenaMaterial(pIndexTransferencia As Integer, ByVal pCol As Short)

        Dim coluna As enuColMaterial = CType(pCol, enuColMaterial)

        ' Clicking the sorted column again flips the direction; any other column starts ascending.
        If coluna = _ordenacaoMat.Col Then
            _ordenacaoMat.Asc = Not _ordenacaoMat.Asc
        Else
            _ordenacaoMat.Asc = True
        End If

        Select Case coluna

            Case enuColMaterial.Codigo
                ' The key selector receives each material object and returns the value to sort by.
                OrdenaListaMatPor(pIndexTransferencia, Function(x) x.CodigoMaterial, _ordenacaoMat.Asc)

            Case enuColMaterial.Descricao
                OrdenaListaMatPor(pIndexTransferencia, Function(x) x.DescricaoMatrial, _ordenacaoMat.Asc)

            Case enuColMaterial.UnidadeMedida
                OrdenaListaMatPor(pIndexTransferencia, Function(x) x.SiglaUnidademedida, _ordenacaoMat.Asc)

            Case enuColMaterial.QuantOriginal
                OrdenaListaMatPor(pIndexTransferencia, Function(x) x.QuantidadeoTransferencia, _ordenacaoMat.Asc)

            Case enuColMaterial.QuantTransferida
                OrdenaListaMatPor(pIndexTransferencia, Function(x) x.QuantidadeRecebida, _ordenacaoMat.Asc)

            Case enuColMaterial.QuantPendente
                OrdenaListaMatPor(pIndexTransferencia, Function(x) x.QuantidadeDevolver, _ordenacaoMat.Asc)
        End Select

        ' The column is stored after sorting so the next click can detect a repeat.
        _ordenacaoMat.Col = coluna
    End Sub

    Private Sub OrdenaListaMatPor(ByVal pIndexTransferencia As Integer, ByVal pFunc As Func(Of clsCancelTransfMaterialObject, Object), pAsc As Boolean)
        ' The transfer index reaches RetornaItemListaPorIndice as given, without the one-based
        ' adjustment made in the fetch methods, so callers pass it in the list's own indexing.
        _listaTransf.RetornaItemListaPorIndice(pIndexTransferencia).OrdenaListaMateriais(pFunc, pAsc)
    End Sub

    Friend Sub OrdenaTransferencias(ByVal pCol As Short)

        Dim coluna As enuColTransf = CType(pCol, enuColTransf)

        ' Same toggle rule as for materials; the selection/status column has no case below, so
        ' clicking it changes only the stored state.
        If coluna = _ordenacaoTransf.Col Then
            _ordenacaoTransf.Asc = Not _ordenacaoTransf.Asc
        Else
            _ordenacaoTransf.Asc = True
        End If

        Select Case coluna
            Case enuColTransf.Almoxarifado
                OrdenaListaTransfPor(Function(x) x.CodigoAlmoxarifadoDestino, _ordenacaoTransf.Asc)

            Case enuColTransf.DescricaoAlmoxarifado
                OrdenaListaTransfPor(Function(x) x.DescricaoAlmoxarifadoDestino, _ordenacaoTransf.Asc)

            Case enuColTransf.NumeroTransf
                ' Transfer numbers sort on two numeric keys: for "0012.0034" the first key is Left
                ' of 9-5=4 characters, giving 12, and the second is the last four, giving 34;
                ' CShort requires each part to be numeric and fit in a Short.
                OrdenaListaPor(Function(x) CShort(Left(x.NumeroTransferencia, Len(x.NumeroTransferencia) - 5)), Function(x) CShort(Right(x.NumeroTransferencia, 4)), _ordenacaoTransf.Asc)

            Case enuColTransf.DataEmissao
                OrdenaListaTransfPor(Function(x) x.DataEmissao, _ordenacaoTransf.Asc)

            Case enuColTransf.DataMovimento
                OrdenaListaTransfPor(Function(x) x.DataMovimento, _ordenacaoTransf.Asc)

        End Select

        _ordenacaoTransf.Col = coluna
    End Sub

    Private Sub OrdenaListaTransfPor(ByVal pFunc As Func(Of clsCancelTransfObject, Object), pAsc As Boolean)
        If pAsc Then
            _listaTransf.OrderBy(pFunc)
        Else
            _listaTransf.OrderByDesc(pFunc)
        End If
    End Sub

    ''' <summary>
    ''' The second key orders transfers whose first key is equal.
    ''' </summary>
    Private Sub OrdenaListaPor(ByVal pFunc As Func(Of clsCancelTransfObject, Object), ByVal pFunc2 As Func(Of clsCancelTransfObject, Object), pAsc As Boolean)
        If pAsc Then
            _listaTransf.OrderBy(pFunc, pFunc2)
        Else
            _listaTransf.OrderByDesc(pFunc, pFunc2)
        End If
    End Sub
    ''' <summary>
    ''' Retorna o número de lançamentos do contábil
    ''' </summary>
    Private Function RetornaNumeroLancamentos() As Integer

        Dim numLancamentos As Integer = 0

        For Each transf As clsCancelTransfObject In _listaTransf.RetornaLista

            numLancamentos += transf.ListaMateriais.Count

        Next

        ' Two entries per material over the whole list, not only the selected transfers: transfers
        ' with 2, 1 and 4 materials give 7, so 14 is returned.
        Return numLancamentos * 2
    End Function

    Friend Function FetchTransferencia(pRow As Integer, pCol As Short) As String
        Dim transf As clsCancelTransfObject = _listaTransf.RetornaItemListaPorIndice(pRow - 1)

        Select Case CType(pCol, enuColTransf)

            Case enuColTransf.SelecionadoStatus
                ' A transfer whose status is not Ok returns "1" to show the status icon; otherwise
                ' CShort of the Boolean gives "-1" when selected and "0" when not.
                If transf.Status <> clsCancelTransfObject.enuStatusCancelTransf.Ok Then
                    Return "1" 'ícone de status
                Else
                    Return CShort(transf.Selecionado).ToString
                End If

            Case enuColTransf.Almoxarifado
                Return transf.CodigoAlmoxarifadoDestino.ToString

            Case enuColTransf.DescricaoAlmoxarifado
                Return transf.DescricaoAlmoxarifadoDestino

            Case enuColTransf.NumeroTransf
                Return transf.NumeroTransferencia

            Case enuColTransf.DataEmissao
                Return FmtData(transf.DataEmissao)

            Case enuColTransf.DataMovimento
                Return FmtData(transf.DataMovimento)

            Case Else
                transf = Nothing

        End Select
    End Function

    Friend Function FetchLote(ByVal pRow As Integer, pCol As Short, pRowTransferencia As Integer, pRowMaterial As Integer) As String
        ' Three 1-based indices pick the transfer, its material and the lot row.
        Dim lote As clsCancelTransfMaterialLoteObject = _listaTransf.RetornaItemListaPorIndice(pRowTransferencia - 1).ListaMateriais(pRowMaterial - 1).ListaLotes(pRow - 1)

        Select Case CType(pCol, enuColLote)

            Case enuColLote.Lote
                Return lote.Lote

            Case enuColLote.DataValidade
                Return FmtData(lote.DataValidade)

            Case enuColLote.DataFabricacao
                Return FmtData(lote.DataFabricacao)

            Case enuColLote.QuantOriginal
                Return FmtMoeda(lote.QuantidadeoTransferencia, 4)

            Case enuColLote.QuantTransferida
                Return FmtMoeda(lote.QuantidadeRecebida, 4)

            Case enuColLote.QuantPendente
                Return FmtMoeda(lote.QuantidadeDevolver, 4)

            Case Else
                lote = Nothing

        End Select
    End Function

    Friend Sub SelecionaTodos(ByVal pSeleciona As Boolean)
        ' Only transfers with Ok status are changed, so a transfer with any other status never
        ' becomes selected, the same rule Seleciona applies.
        For Each itm In _listaTransf.FindAll(Function(x) x.Status = clsCancelTransfObject.enuStatusCancelTransf.Ok)
            itm.Selecionado = pSeleciona
        Next
    End Sub

    Friend Sub Seleciona(ByVal pRow As Integer)
        Dim transf As clsCancelTransfObject = _listaTransf.RetornaItemListaPorIndice(pRow - 1)
        ' Rows whose status is not Ok ignore the click.
        If transf.Status = clsCancelTransfObject.enuStatusCancelTransf.Ok Then
            transf.Selecionado = Not transf.Selecionado
            transf = Nothing
        End If
    End Sub

    Friend Function ColunaSelecao(pCol As Short) As Boolean
        Return pCol.Equals(enuColTransf.SelecionadoStatus)
    End Function

    Friend Function MaterialControlaLote(pIndexTransf As Integer, pindexMaterial As Integer) As Boolean
        ' Both indices are 1-based; the result tells whether the material's lots have expiry
        ' control.
        Return _listaTransf.RetornaItemListaPorIndice(pIndexTransf - 1).ListaMateriais(pindexMaterial - 1).InControleVencimento
    End Function

    Friend Function RetornaDescricaoStatus(pIndex As Integer) As String
        Return _listaTransf.RetornaItemListaPorIndice(pIndex - 1).DescricaoStatus
    End Function
#End Region
End Class
