' Runs a form for picking transfers that are waiting to be received from an origin warehouse,
' recording the picked ones and then loading, printing or reversing a recorded document. All data
' lives in the single _cancelamento object, and the three grids are virtual: their Fetch handlers
' ask _cancelamento for each cell, keyed by the current transfer row and the current material row.
' The screen has two modes, swapped by MostraAba. Filter mode is set by sbbButtonBar_Limpa, and
' result mode is reached through RealizaConsulta, CarregaCancelamentoFromRecebimento or loading a
' document in mskDocCancelamento_Leave. Lookup buttons read glbItemSelect after the shared query
' routine returns, then send TAB so the field's Leave handler validates the choice. A transfer row
' change reloads the materials, and a material row change reloads the lots.
Imports [AS].Comum.modTrataErrosCompat
Imports CM.Comum.modCMLIB
Imports SULibrary.modSULIB

Public Class clrCancelaRecebimentoTransferencia
    Inherits SUControlador

#Region " Constants "

    ''' <summary>
    ''' Header restored by LimpaGrids; CarregaGrid writes its own copy of this text followed by the
    ''' loaded row count.
    ''' </summary>
    Private Const CNT_HEADER_TRASNFERENCIAS As String = "Transferências que Aguardam o Recebimento"

#End Region

#Region " Fields "

    ''' <summary>
    ''' Kept for the whole life of the form and reset with Limpa rather than replaced, so every
    ''' Fetch handler keeps reading the same instance.
    ''' </summary>
    Private _cancelamento As clsCancelTransf = New clsCancelTransf

#End Region

#Region " Properties "

    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar

    Public WithEvents mskcdAlmoxDestino As SUControls.ISUMask

    Public WithEvents mskDocCancelamento As SUControls.ISUMask

    Public WithEvents mskdtMovimento As SUControls.ISUMask

    Public WithEvents mskdtEmissao As SUControls.ISUMask

    Public WithEvents mskcdAlmoxOrigem As SUControls.ISUMask

    Public WithEvents msknrTransf As SUControls.ISUMask

    Public WithEvents mskMaterial As SUControls.ISUMask

    Public WithEvents mskObservacao As SUControls.ISUMask

    Public WithEvents trgTransferencias As SUControls.ISUGrid

    Public WithEvents trgMaterial As SUControls.ISUGrid

    Public WithEvents trgLote As SUControls.ISUGrid

    Public WithEvents tabMaterial As SUControls.ISUSSTab

    Public WithEvents chkListaApenasGravaveis As SUControls.ISUCheckBox

    Public WithEvents chkListaApenasParciais As SUControls.ISUCheckBox

    Public WithEvents tabTransferencias As SUControls.ISUSSTab

#End Region

#Region " Methods "

    ''' <summary>
    ''' The form passed here is what Form_Load later hands to the shared initialization routine.
    ''' </summary>
    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' After the shared initialization, Limpa puts the screen in its starting filter mode.
    ''' </summary>
    Public Sub Form_Load()
        Try
            Call [AS].Comum.modXLIB.subInicializaForm(Form)

            sbbButtonBar_Limpa()

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the screen to filter mode, where Consulta is the only enabled button and every field
    ''' and grid is empty.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Estorna").Enabled = False
            sbbButtonBar.Buttons("Imprime").Enabled = False
            sbbButtonBar.Buttons("Retorna").Enabled = False
            sbbButtonBar.Buttons("Consulta").Enabled = True

            mskcdAlmoxOrigem.Clear()
            mskcdAlmoxDestino.Clear()
            mskdtMovimento.Clear()
            mskdtEmissao.Clear()
            mskDocCancelamento.Clear()
            msknrTransf.Clear()
            mskObservacao.Clear()
            mskMaterial.Clear()

            ' A nonzero default warehouse is pre-filled as the origin; a zero default leaves the
            ' field empty.
            If glbcdAlmoxarifadoPadrao <> 0 Then
                mskcdAlmoxOrigem.Text = glbcdAlmoxarifadoPadrao.ToString()
            End If

            ' Both list filters start checked, and their values are passed on to
            ' CarregaTransferencias by the query.
            chkListaApenasGravaveis.Checked = True
            chkListaApenasParciais.Checked = True
            HabilitaCampos(True)
            MostraAba(True)
            tabMaterial.Tab = 0
            mskObservacao.Enabled = True

            ' Clears the loaded data before the grids are emptied, so no Fetch can answer from old
            ' rows.
            _cancelamento.Limpa()

            LimpaGrids()
            ' False selects picking mode: status column shown and quantity columns titled "Quant.
            ' Pendente".
            ConfiguraGrids(False)

            trgTransferencias.ColumnVisible(clsCancelTransf.ColunaStatus) = True

            Call supVoltaCampo(mskcdAlmoxOrigem)
        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Exactly one of the two tabs is visible: tab 0 (filters) when True, tab 1 (results) when
    ''' False.
    ''' </summary>
    Private Sub MostraAba(abaFiltro As Boolean)
        tabTransferencias.TabVisible(0) = abaFiltro
        tabTransferencias.TabVisible(1) = Not abaFiltro

    End Sub

    ''' <summary>
    ''' Lookup with table code 62; an empty glbItemSelect means nothing was picked, and the field is
    ''' left untouched.
    ''' </summary>
    Friend Sub mskcdAlmoxOrigem_ButtonClick()
        Try
            Call [AS].Comum.modXLIB.funConsultaTabela(62, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxOrigem.Text = glbItemSelect

                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A blank origin exits without locking. A rejected origin sends focus back. An accepted origin
    ''' is locked, so later fields and lookups that depend on it cannot be pointed at another
    ''' warehouse.
    ''' </summary>
    Friend Sub mskcdAlmoxOrigem_Leave()
        Try
            If Not supValidaCampo(mskcdAlmoxOrigem) Then Exit Sub

            If Not supCampoPreenchido(mskcdAlmoxOrigem) Then Exit Sub

            If Not Global.CM.Comum.clsAlmoxarifadoServices.ValidaAlmoxarifadoTransferenciaFutura(mskcdAlmoxOrigem) Then
                Call supVoltaCampo(mskcdAlmoxOrigem)
                Exit Sub
            End If

            mskcdAlmoxOrigem.Enabled = False
        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same lookup as the origin field; the choice is then checked by
    ''' mskcdAlmoxDestino_Leave.
    ''' </summary>
    Public Sub mskcdAlmoxDestino_ButtonClick()
        Try
            Call [AS].Comum.modXLIB.funConsultaTabela(62, "", False)

            If glbItemSelect <> "" Then
                mskcdAlmoxDestino.Text = glbItemSelect

                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call ExibeException(Nothing)
        End Try

    End Sub

    Friend Sub sbbButtonBar_Grava()
        Try
            Dim msg As String = String.Empty
            Dim documentosGerados As List(Of String)

            ' Handed to Grava so that _cancelamento can move the transfer grid's current row by
            ' index without holding a reference to the grid.
            Dim MudaCorrente As Action(Of Integer) =
                Sub(linha As Integer)
                    trgTransferencias.RowIndex = linha
                End Sub

            ' Recording stops quietly when the form does not allow it; the authorization result
            ' for the "Grava" button is then passed through TrataBoolEx.
            If Not supPermiteGravacao(Form, False, True) Then Exit Sub

            TrataBoolEx(supVerificaAutorizacao(sbbButtonBar.Menu, "Grava"))

            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

            Dim codigoAlmoxarifado As Short
            ' One progress window serves both validation and recording, and it is disposed when
            ' the Using block ends. An exception in either step skips the reset and the printing
            ' below and leaves the screen as it is.
            Using progress As New [AS].Comum.frmASGenericProgress("Gravando...", True, True)
                ' Validation runs before Grava. The material text goes through TryParseInteger
                ' with 0 as the fallback argument.
                _cancelamento.ValidaGravacao(mskcdAlmoxOrigem.Text,
                                             mskcdAlmoxDestino.Text,
                                             msknrTransf.Text,
                                             mskdtMovimento.Text,
                                             [AS].Comum.modXLIB.TryParseInteger(mskMaterial.Text, 0),
                                             progress)

                ' msg and documentosGerados are read after this call, so Grava is relied on to
                ' fill them.
                _cancelamento.Grava(sbbButtonBar.Menu,
                                    mskObservacao.Text,
                                    mskdtMovimento.Text,
                                    mskdtEmissao.Text,
                                    mskcdAlmoxOrigem.Text,
                                    progress,
                                    MudaCorrente,
                                    msg,
                                    documentosGerados)

            End Using

            ' The origin is read before Limpa clears the field, because printing below still needs
            ' it; the String is converted to Short implicitly.
            codigoAlmoxarifado = mskcdAlmoxOrigem.Text

            Call sbbButtonBar_Limpa()

            ' msg is shown as a question, and only a yes answer prints each generated document for
            ' the captured warehouse.
            If [AS].Comum.clsMsg.Pergunta(msg, False) Then
                For Each doc In documentosGerados

                    _cancelamento.Imprime(codigoAlmoxarifado, doc)

                Next
            End If

        Catch ex As Exception
            ' The hourglass set above would otherwise stay on after a failure; on success Limpa
            ' restores the pointer.
            ExibeException(Nothing)
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        End Try

    End Sub

    ''' <summary>
    ''' An empty material is allowed and means no material filter. Otherwise the code is looked up
    ''' across all material types, and EOF means it was not found.
    ''' </summary>
    Friend Sub mskMaterial_Leave()
        Try
            If Not supValidaCampo(mskMaterial) Then Exit Sub

            If mskMaterial.Text.Equals(String.Empty) Then Exit Sub

            Dim material As New [AS].Comum.clsMaterial

            material.Inicializa(CInt(mskMaterial.Text), [AS].Comum.enuTpMaterial.todosMateriais)

            If material.EOF Then LancaMsgInterrupcao("Material não encontrado.", mskMaterial)

            mskMaterial.Description = material.daMaterial

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the other lookups: fill the field from glbItemSelect, then TAB so
    ''' mskMaterial_Leave validates it.
    ''' </summary>
    Friend Sub mskMaterial_ButtonClick()
        Try
            Call [AS].Comum.clsMaterialService.ConsultaF2(0, False)

            If glbItemSelect <> String.Empty Then
                mskMaterial.Text = glbItemSelect

                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Estorna requires its own authorization and resets the whole screen afterwards. Retorna only
    ''' switches back to the filter tab and restores the filter-mode buttons, leaving fields, grids
    ''' and _cancelamento as they were.
    ''' </summary>
    Friend Sub sbbButtonBar_OutrosEventos(ByVal name As String)
        Try
            Select Case name
                Case "Estorna"
                    If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then
                        Exit Sub
                    End If

                    _cancelamento.Estorna()

                    [AS].Comum.clsMsg.Informacao("Estorno realizado com sucesso.")

                    sbbButtonBar_Limpa()

                Case "Retorna"
                    MostraAba(True)
                    sbbButtonBar.Buttons("Grava").Enabled = False
                    sbbButtonBar.Buttons("Estorna").Enabled = False
                    sbbButtonBar.Buttons("Imprime").Enabled = False
                    sbbButtonBar.Buttons("Retorna").Enabled = False
                    sbbButtonBar.Buttons("Consulta").Enabled = True

            End Select

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Lets a caller set the header before calling CarregaCancelamentoFromRecebimento, which reads
    ''' it.
    ''' </summary>
    Friend Sub CarregaCabecalho(pCabecalho As clsCancelTransfCabecalhoObject)
        _cancelamento.CabecalhoCancelTransf = pCabecalho

    End Sub

    ''' <summary>
    ''' Origin, movement date and emission date are required; destination, transfer number and
    ''' material only narrow the query.
    ''' </summary>
    Friend Sub sbbButtonBar_Consulta()
        Try
            If Not supCampoPreenchido(mskcdAlmoxOrigem) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub
            If Not supCampoPreenchido(mskdtEmissao) Then Exit Sub

            Call RealizaConsulta()

        Catch ex As Exception
            Call ExibeException(Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the document number currently in mskDocCancelamento for the origin warehouse.
    ''' </summary>
    Friend Sub sbbButtonBar_Imprime()
        Try
            _cancelamento.Imprime(mskcdAlmoxOrigem.Text, mskDocCancelamento.Text)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' An empty document number starts a new recording: the field is locked and the movement date
    ''' is taken from the origin warehouse. A filled number loads that document, and a Nothing
    ''' header means it does not exist. A found document is shown read-only: buttons, header fields,
    ''' locked inputs, "Quant. Cancelada" headers, then grid rows.
    ''' </summary>
    Friend Sub mskDocCancelamento_Leave()
        Try
            If Not supValidaCampo(mskDocCancelamento) Then Exit Sub
            If Not supCampoPreenchido(mskcdAlmoxOrigem) Then Exit Sub

            If mskDocCancelamento.Text = String.Empty Then
                mskDocCancelamento.Enabled = False
                mskdtMovimento.Text = [AS].Comum.clsString.FmtData([AS].Comum.modPROCURA.funProcuraDtMovimento(mskcdAlmoxOrigem.Text))

                Exit Sub
            End If

            _cancelamento.CarregaCancelamento(mskcdAlmoxOrigem.Text, mskDocCancelamento.Text)

            If IsNothing(_cancelamento.CabecalhoCancelTransf) Then
                Call [AS].Comum.clsMsg.Exclamacao("Número de Documento não cadastrado.")
                supVoltaCampo(mskDocCancelamento)
                Exit Sub
            End If

            mskObservacao.Enabled = False

            ConfiguraTelaCarregamento()
            CarregaCanecelamentoGravadoFromObject()
            HabilitaCampos(False)
            ConfiguraGrids(True)
            CarregaGrid()

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A loaded document can only be printed or reversed; Grava, Consulta and Retorna stay off.
    ''' </summary>
    Private Sub ConfiguraTelaCarregamento()
        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Consulta").Enabled = False
        sbbButtonBar.Buttons("Imprime").Enabled = True
        sbbButtonBar.Buttons("Estorna").Enabled = True
        sbbButtonBar.Buttons("Retorna").Enabled = False

        MostraAba(False)

    End Sub

    ''' <summary>
    ''' True when showing a recorded document: the status column is hidden and the quantity columns
    ''' are titled as cancelled. False is picking mode.
    ''' </summary>
    Private Sub ConfiguraGrids(pConsulta As Boolean)
        trgTransferencias.ColumnVisible(clsCancelTransf.ColunaStatus) = Not pConsulta

        If pConsulta Then
            trgMaterial.Column(clsCancelTransf.ColunaQuantidadePendente).Header = "Quant. Cancelada"
            trgLote.Column(clsCancelTransf.ColunaQuantidadePendente).Header = "Quant. Cancelada"
        Else
            trgMaterial.Column(clsCancelTransf.ColunaQuantidadePendente).Header = "Quant. Pendente"
            trgLote.Column(clsCancelTransf.ColunaQuantidadePendente).Header = "Quant. Pendente"
        End If

    End Sub

    ''' <summary>
    ''' Copies the header into the filter fields; the origin is not set here, so
    ''' CarregaCancelamentoFromRecebimento sets it first.
    ''' </summary>
    Private Sub CarregaCanecelamentoGravadoFromObject()
        With _cancelamento.CabecalhoCancelTransf
            mskdtMovimento.Text = [AS].Comum.clsString.FmtData(.DataMovimento)
            mskdtEmissao.Text = [AS].Comum.clsString.FmtData(.DataEmissao)
            mskcdAlmoxDestino.Text = .CodigoAlmoxarifadoDestino.ToString
            msknrTransf.Text = .NumeroDocumentoTransferencia
        End With

    End Sub

    ''' <summary>
    ''' The "gravaveis" checkbox is hidden rather than disabled. Material, observation and the
    ''' "parciais" checkbox are not affected.
    ''' </summary>
    Private Sub HabilitaCampos(pHabilita As Boolean)
        mskcdAlmoxOrigem.Enabled = pHabilita
        mskDocCancelamento.Enabled = pHabilita
        mskdtEmissao.Enabled = pHabilita
        mskdtMovimento.Enabled = pHabilita
        chkListaApenasGravaveis.Visible = pHabilita
        mskcdAlmoxDestino.Enabled = pHabilita
        msknrTransf.Enabled = pHabilita

    End Sub

    ''' <summary>
    ''' Recorded documents are listed per origin warehouse, so the origin must be filled first.
    ''' </summary>
    Friend Sub mskDocCancelamento_ButtonClick()
        Try
            If Not supCampoPreenchido(mskcdAlmoxOrigem) Then Exit Sub

            clsCancelTransfRepository.MontaConsultaCancelamento(mskcdAlmoxOrigem.Text)

            If glbItemSelect <> "" Then
                mskDocCancelamento.Text = glbItemSelect

                Call modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Performs only the required-field and validation checks; after an unexpected error, focus
    ''' returns to the transfer number.
    ''' </summary>
    Friend Sub msknrTransf_Leave()
        Try
            If Not supCampoPreenchido(mskcdAlmoxOrigem) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub
            If Not supValidaCampo(msknrTransf) Then Exit Sub

        Catch ex As Exception
            Call ExibeException(Nothing)
            Call supVoltaCampo(msknrTransf)
        End Try

    End Sub

    ''' <summary>
    ''' The row count comes from _cancelamento, and the cursor is put on row 1. The explicit
    ''' RowChange call fills the material and lot grids, since setting RowIndex here does not run
    ''' the handler.
    ''' </summary>
    Private Sub CarregaGrid()
        trgTransferencias.Header = "Transferências que Aguardam o Recebimento | Quantidade de registros carregados:" & _cancelamento.QuantTransferencias
        trgTransferencias.Rows = _cancelamento.QuantTransferencias
        trgTransferencias.RowIndex = 1

        trgTransferencias_RowChange()
    End Sub

    ''' <summary>
    ''' Pending transfers are listed for the origin and destination pair, so the destination is
    ''' required first.
    ''' </summary>
    Friend Sub msknrTransf_ButtonClick()
        Try
            If Not supCampoPreenchido(mskcdAlmoxDestino) Then Exit Sub

            clsTransferenciaRepository.MontaConsultaTrasnferenciaPendente(mskcdAlmoxOrigem.Text, mskcdAlmoxDestino.Text)

            If glbItemSelect <> "" Then
                msknrTransf.Text = glbItemSelect

                Call modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Needs a valid movement date because the emission date is checked against it; an accepted
    ''' date is locked.
    ''' </summary>
    Friend Sub mskdtEmissao_Leave()
        Try
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub
            If Not supValidaData(mskdtMovimento) Then Exit Sub

            If Not Global.CM.Comum.clsMovimentoServices.ValidaDtEmissao(mskdtEmissao, mskdtMovimento.Text) Then
                Call supVoltaCampo(mskdtEmissao)
                Exit Sub
            End If

            mskdtEmissao.Enabled = False

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' An accepted movement date is copied into the emission date as its default, then locked.
    ''' </summary>
    Friend Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub
            If Not supCampoPreenchido(mskcdAlmoxOrigem) Then Exit Sub

            If Not Global.CM.Comum.clsMovimentoServices.ValidaDtMovimento(mskdtMovimento, mskcdAlmoxOrigem.Text) Then
                Call supVoltaCampo(mskdtMovimento)
                Exit Sub
            End If

            mskdtEmissao.Text = mskdtMovimento.Text

            mskdtMovimento.Enabled = False

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Destination is optional, and unlike the origin it stays editable after validation.
    ''' </summary>
    Public Sub mskcdAlmoxDestino_Leave()
        Try
            'Testa se e'necessario validacao
            If Not supValidaCampo(mskcdAlmoxDestino) Then Exit Sub
            If mskcdAlmoxDestino.Text.Equals(String.Empty) Then Exit Sub

            'Checa se almoxarifado e'valido
            If Not Global.CM.Comum.clsAlmoxarifadoServices.ValidaAlmoxarifado(mskcdAlmoxDestino) Then Call supVoltaCampo(mskcdAlmoxDestino)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Material cells are resolved for the currently selected transfer row, so this grid always
    ''' shows that transfer's materials.
    ''' </summary>
    Friend Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Value = _cancelamento.FetchMaterial(Row, Col, trgTransferencias.RowIndex)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Row counts are reset to 0 before the visibility decision, so a hidden lot grid never keeps
    ''' rows from the previous material. Lots are loaded only for materials that control lots, keyed
    ''' by transfer row and material row.
    ''' </summary>
    Private Sub trgMaterial_RowChange() Handles trgMaterial.RowChange
        Try
            If trgMaterial.RowIndex < 1 Then Exit Sub

            Dim material As Boolean = _cancelamento.MaterialControlaLote(trgTransferencias.RowIndex, trgMaterial.RowIndex)

            trgLote.Visible = material
            trgLote.Rows = 0

            If material Then trgLote.Rows = _cancelamento.QuantLotes(trgTransferencias.RowIndex, trgMaterial.RowIndex)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Row 0 and below is the header or no selection. The default indexer of _cancelamento gives
    ''' the material count for the transfer; the first material is selected and its lots are loaded
    ''' through the cascade.
    ''' </summary>
    Private Sub trgTransferencias_RowChange() Handles trgTransferencias.RowChange
        Try
            If trgTransferencias.RowIndex < 1 Then Exit Sub

            mskObservacao.Text = _cancelamento.Observacao(trgTransferencias.RowIndex)

            trgMaterial.Rows = _cancelamento(trgTransferencias.RowIndex)
            trgMaterial.RowIndex = 1

            trgMaterial_RowChange()

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Transfer cells come straight from _cancelamento, by grid row and column.
    ''' </summary>
    Private Sub trgTransferencias_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgTransferencias.Fetch
        Try
            Value = _cancelamento.FetchTransferencia(Row, Col)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A click on the header row (Row &lt; 1) sorts by that column. A click on a data row toggles
    ''' selection only when it lands in the selection column, and then only that row is repainted.
    ''' </summary>
    Private Sub trgTransferencias_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Handles trgTransferencias.ClickOnPoint
        Try
            If Row < 1 Then
                OrdenaTransferencias(Col)
                Exit Sub
            End If

            If Not _cancelamento.ColunaSelecao(Col) Then Exit Sub

            _cancelamento.Seleciona(Row)

            trgTransferencias.Refresh(Row)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' After sorting, the old row index would point at a different transfer, so the whole grid is
    ''' repainted, the cursor goes back to row 1 and the detail grids reload.
    ''' </summary>
    Private Sub OrdenaTransferencias(col As Short)
        _cancelamento.OrdenaTransferencias(col)

        trgTransferencias.Refresh(0)
        trgTransferencias.RowIndex = 1

        Call trgTransferencias_RowChange()

    End Sub

    ''' <summary>
    ''' Space or Enter toggles the selection of the current row, the keyboard equivalent of clicking
    ''' the selection column.
    ''' </summary>
    Private Sub trgTransferencias_KeyDown(ByRef keyCode As Short, ByRef shift As Short) Handles trgTransferencias.KeyDown
        Try
            If keyCode = vbKeySpace Or keyCode = vbKeyReturn Then

                _cancelamento.Seleciona(trgTransferencias.RowIndex)

                trgTransferencias.Refresh(trgTransferencias.RowIndex)
            End If
        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Lot cells need both the current transfer row and the current material row.
    ''' </summary>
    Private Sub trgLote_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgLote.Fetch
        Try
            Value = _cancelamento.FetchLote(Row, Col, trgTransferencias.RowIndex, trgMaterial.RowIndex)

        Catch ex As Exception
            Call ExibeException(Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Hides the lot grid as well; it becomes visible again only when trgMaterial_RowChange finds a
    ''' material that controls lots.
    ''' </summary>
    Private Sub LimpaGrids()
        trgTransferencias.Rows = 0
        trgMaterial.Rows = 0
        trgLote.Rows = 0
        trgTransferencias.Header = CNT_HEADER_TRASNFERENCIAS
        trgLote.Visible = False

    End Sub

    ''' <summary>
    ''' Tooltip over the selection column of a data row shows that row's status description; other
    ''' cells get none.
    ''' </summary>
    Private Sub trgTransferencias_FetchToolTip(Row As Integer, Col As Short, ColumnText As String, ByRef Value As String) Handles trgTransferencias.FetchToolTip
        If Row < 1 OrElse Not _cancelamento.ColunaSelecao(Col) Then Exit Sub

        Value = _cancelamento.RetornaDescricaoStatus(Row)

    End Sub

    ''' <summary>
    ''' Menu item 0 passes True to SelecionaTodos, and any other item passes False; the whole grid
    ''' is then repainted.
    ''' </summary>
    Friend Sub trgTransferencias_ItemMenuClick(value As Short)
        _cancelamento.SelecionaTodos(value = 0)
        trgTransferencias.Refresh(0)

    End Sub

    ''' <summary>
    ''' The header must already be set through CarregaCabecalho, or the first line fails on Nothing.
    ''' The current checkbox and material values filter the load, row 1 is preselected and Grava is
    ''' enabled straight away.
    ''' </summary>
    Public Sub CarregaCancelamentoFromRecebimento()
        mskcdAlmoxOrigem.Text = _cancelamento.CabecalhoCancelTransf.CodigoAlmoxarifadoOrigem.ToString

        CarregaCanecelamentoGravadoFromObject()

        _cancelamento.CarregaTransferencias(mskcdAlmoxOrigem.Text, mskcdAlmoxDestino.Text, msknrTransf.Text, mskdtMovimento.Text, chkListaApenasGravaveis.Checked, chkListaApenasParciais.Checked, [AS].Comum.modXLIB.TryParseInteger(mskMaterial.Text, 0))

        _cancelamento.Seleciona(1)
        HabilitaCampos(False)
        CarregaGrid()
        MostraAba(False)

        sbbButtonBar.Buttons("Grava").Enabled = True

        Call supVoltaCampo(trgTransferencias)

    End Sub

    ''' <summary>
    ''' Grids are emptied before loading so a failed load leaves no stale rows. Results mode enables
    ''' Grava and Retorna and disables Consulta.
    ''' </summary>
    Private Sub RealizaConsulta()
        LimpaGrids()

        _cancelamento.CarregaTransferencias(mskcdAlmoxOrigem.Text, mskcdAlmoxDestino.Text, msknrTransf.Text, mskdtMovimento.Text, chkListaApenasGravaveis.Checked, chkListaApenasParciais.Checked, [AS].Comum.modXLIB.TryParseInteger(mskMaterial.Text, 0))

        CarregaGrid()
        sbbButtonBar.Buttons("Grava").Enabled = True
        sbbButtonBar.Buttons("Retorna").Enabled = True
        sbbButtonBar.Buttons("Consulta").Enabled = False
        MostraAba(False)

        Call supVoltaCampo(trgTransferencias)

    End Sub

    ''' <summary>
    ''' Grid rows start at 1 while OrdenaMaterial takes a zero-based index: transfer grid row 3
    ''' becomes index 2.
    ''' </summary>
    Private Sub OrdenaMateriais(pIndexTransf As Integer, col As Short)
        _cancelamento.OrdenaMaterial(pIndexTransf - 1, col)

        trgMaterial.Refresh(0)
        trgMaterial.RowIndex = 1

        Call trgMaterial_RowChange()

    End Sub

    ''' <summary>
    ''' Only header clicks (Row &lt;= 0) sort, and only while a transfer row is current.
    ''' </summary>
    Private Sub trgMaterial_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Handles trgMaterial.ClickOnPoint
        If trgTransferencias.RowIndex < 1 OrElse Row > 0 Then Exit Sub

        Call OrdenaMateriais(trgTransferencias.RowIndex, Col)

    End Sub

#End Region

End Class
