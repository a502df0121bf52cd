' Works as a thin view layer for a general-parameters screen. It creates one clrParametrosGerais
' controller on demand and caches it in glfControlador. It gives that controller references to the
' form's masks, option buttons, labels, frames, grid and button bar. Every event handler here then
' forwards its event, with any arguments, to the controller method of the same name. The
' controller is created by whichever handler or caller first reads Controlador, so the designer
' must have built the controls before that first access. Form_Load also adjusts borders, frame
' colours and the focus field's position after the controller's own load logic.
Partial Class frmParametrosGerais
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrParametrosGerais)

    'Obrigatório para o Windows Form Designer

    Public ReadOnly Property Controlador() As clrParametrosGerais Implements SULibrary.ISUFormControlado(Of clrParametrosGerais).Controlador
        Get
            ' The controller is built lazily and kept in glfControlador, so every handler below
            ' shares a single instance. Because building it copies control references, the first
            ' access must come after InitializeComponent; otherwise the controller would receive
            ' Nothing for each control.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            ' Every later read returns the same cached instance without rebuilding it.
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Creates a new controller on every call and does not store it; only the Controlador property
    ''' caches the result, so calling this directly gives a second instance that the handlers never
    ''' use. The form passes itself to the constructor, then copies each control into the controller
    ''' member of the same name.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrParametrosGerais Implements SULibrary.ISUFormControlado(Of clrParametrosGerais).CriaAssociaControlador
        ' The With initializer runs only after the constructor returns, so the constructor cannot
        ' yet see these members. The references are copied at this moment, so a control field
        ' replaced later would leave the controller pointing at the old control. A control the
        ' controller needs must appear in this list.
        Return New clrParametrosGerais(Me) With {
            .mskcdPais = Me.mskcdPais,
            .mskcdUF = Me.mskcdUF,
            .mskcdMunicipio = Me.mskcdMunicipio,
            .mskcdRequisicao = Me.mskcdRequisicao,
            .mskcdRecibo = Me.mskcdRecibo,
            .mskcdDevRequisicao = Me.mskcdDevRequisicao,
            .mskcdDevNota = Me.mskcdDevNota,
            .mskcdTransferencia = Me.mskcdTransferencia,
            .mskcdAcerto = Me.mskcdAcerto,
            .mskcdPedido = Me.mskcdPedido,
            .optRequisicaoGeral = Me.optRequisicaoGeral,
            .optRequisicaoAno = Me.optRequisicaoAno,
            .optDevRequisicaoAno = Me.optDevRequisicaoAno,
            .optDevRequisicaoGeral = Me.optDevRequisicaoGeral,
            .optReciboGeral = Me.optReciboGeral,
            .optReciboAno = Me.optReciboAno,
            .optExiste = Me.optExiste,
            .optNaoExiste = Me.optNaoExiste,
            .optAcertoAno = Me.optAcertoAno,
            .optAcertoGeral = Me.optAcertoGeral,
            .optPedidoAno = Me.optPedidoAno,
            .optPedidoGeral = Me.optPedidoGeral,
            .optTransferenciaAno = Me.optTransferenciaAno,
            .optTransferenciaGeral = Me.optTransferenciaGeral,
            .optDevNotaAno = Me.optDevNotaAno,
            .optDevNotaGeral = Me.optDevNotaGeral,
            .txtVlArredondamentoNota = Me.txtVlArredondamentoNota,
            .optNaoExisteRequisicao = Me.optNaoExisteRequisicao,
            .optExisteRequisicao = Me.optExisteRequisicao,
            .optNaoImprimeRequisicao = Me.optNaoImprimeRequisicao,
            .optImprimeRequisicao = Me.optImprimeRequisicao,
            .optImprimeRecibo = Me.optImprimeRecibo,
            .optNaoImprimeRecibo = Me.optNaoImprimeRecibo,
            .optNaoImprimeAcerto = Me.optNaoImprimeAcerto,
            .optImprimeAcerto = Me.optImprimeAcerto,
            .optImprimeTransferencia = Me.optImprimeTransferencia,
            .optNaoImprimeTransferencia = Me.optNaoImprimeTransferencia,
            .optImprimePedido = Me.optImprimePedido,
            .optNaoImprimePedido = Me.optNaoImprimePedido,
            .mskcdEtiquetaMaterial = Me.mskcdEtiquetaMaterial,
            .chkNotaRecebimento = Me.chkNotaRecebimento,
            .mskAno = Me.mskAno,
            .trgNotaRecebimento = Me.trgNotaRecebimento,
            .optImprimeNotaRecebimento = Me.optImprimeNotaRecebimento,
            .optFormataNotaRecebimento = Me.optFormataNotaRecebimento,
            .optNaoImprimeNotaRecebimento = Me.optNaoImprimeNotaRecebimento,
            .SSTab = Me.SSTab,
            .chkValidaNFe = Me.chkValidaNFe,
            .chkControlaUsuarioOrgao = Me.chkControlaUsuarioOrgao,
            .mskcdPedidoBens = Me.mskcdPedidoBens,
            .mskcdPedidoObras = Me.mskcdPedidoObras,
            .mskcdRequisicaoBens = Me.mskcdRequisicaoBens,
            .mskcdRequisicaoObras = Me.mskcdRequisicaoObras,
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskcdOrgao = Me.mskcdOrgao,
            .mskcdProjeto = Me.mskcdProjeto,
            .mskNFe = Me.mskNFe,
            .mskNFSe = Me.mskNFSe,
            .mskNotaRecebimento = Me.mskNotaRecebimento,
            .lblNotaRecebimento = Me.lblNotaRecebimento,
            .chkHabilitaEntregaImediata = Me.chkHabilitaEntregaImediata,
            .chkExigeMaterialComSaldo = Me.chkExigeMaterialComSaldo,
            .sbbButtonBar = Me.sbbButtonBar,
            .txtCNPJ = Me.txtCNPJ,
            .txtUF = Me.txtUF,
            .txtMaterialConsumo = Me.txtMaterialConsumo,
            .txtOrgao = Me.txtOrgao,
            .txtLocalFisico = Me.txtLocalFisico,
            .txtBensPatr = Me.txtBensPatr,
            .txtObrasServico = Me.txtObrasServico,
            .chkProcessoLicitatorio = Me.chkProcessoLicitatorio,
            .optFormataRequisicao = Me.optFormataRequisicao,
            .optFormataRecibo = Me.optFormataRecibo,
            .optFormataAcerto = Me.optFormataAcerto,
            .optImprimeDevolucaoReq = Me.optImprimeDevolucaoReq,
            .optFormataDevolucaoReq = Me.optFormataDevolucaoReq,
            .optImprimeDevolucaoNota = Me.optImprimeDevolucaoNota,
            .optFormataDevolucaoNota = Me.optFormataDevolucaoNota,
            .optFormataTransferencia = Me.optFormataTransferencia,
            .optFormataPedido = Me.optFormataPedido,
            .optImprimeReqAp = Me.optImprimeReqAp,
            .optFormataRequisicaoAp = Me.optFormataRequisicaoAp,
            .optImprimeReciboAp = Me.optImprimeReciboAp,
            .optFormataReciboAp = Me.optFormataReciboAp,
            .optImprimeNotaCompraAp = Me.optImprimeNotaCompraAp,
            .optNaoImprimeNotaCompraAp = Me.optNaoImprimeNotaCompraAp,
            .optOrgaoAno = Me.optOrgaoAno,
            .txtEntidade = Me.txtEntidade,
            .txtMunicipio = Me.txtMunicipio,
            .txtEndereco = Me.txtEndereco,
            .optNovoMaterial_000 = Me.optNovoMaterial_000,
            .optNovoMaterial_001 = Me.optNovoMaterial_001,
            .optNovoMaterial_002 = Me.optNovoMaterial_002,
            .optFantasia = Me.optFantasia,
            .optRazao = Me.optRazao,
            .ChkPermiteClassificacaoDif = Me.ChkPermiteClassificacaoDif,
            .OptPedidoCompra = Me.OptPedidoCompra,
            .optAutorizacaoCompra = Me.optAutorizacaoCompra,
            .optNaoOrgaoAno = Me.optNaoOrgaoAno,
            .picPagina1 = Me.picPagina1,
            .picPagina2 = Me.picPagina2,
            .picPagina3 = Me.picPagina3,
            .picPagina4 = Me.picPagina4,
            .picPagina5 = Me.picPagina5,
            .picPagina6 = Me.picPagina6,
            .picPaginaImpressao = Me.picPaginaImpressao,
            .Frame12 = Me.Frame12,
            .Frame13 = Me.Frame13,
            .Frame14 = Me.Frame14,
            .Frame15 = Me.Frame15,
            .Frame16 = Me.Frame16,
            .Frame17 = Me.Frame17,
            .Frame18 = Me.Frame18,
            .txtFoco = Me.txtFoco,
            .lblnmAcerto = Me.lblnmAcerto,
            .lbldsAlmoxarifado = Me.lbldsAlmoxarifado,
            .lblnmDevNota = Me.lblnmDevNota,
            .lblnmDevRequisicao = Me.lblnmDevRequisicao,
            .lblnmEtiquetaMaterial = Me.lblnmEtiquetaMaterial,
            .lblDsOrgao = Me.lblDsOrgao,
            .lblnmPedido = Me.lblnmPedido,
            .lblnmPedidoBens = Me.lblnmPedidoBens,
            .lblnmPedidoObras = Me.lblnmPedidoObras,
            .lblDsProjeto = Me.lblDsProjeto,
            .lblnmRecibo = Me.lblnmRecibo,
            .lblnmRequisicao = Me.lblnmRequisicao,
            .lblnmRequisicaoBens = Me.lblnmRequisicaoBens,
            .lblnmRequisicaoObras = Me.lblnmRequisicaoObras,
            .lblnmTransferencia = Me.lblnmTransferencia,
            .FraSelecaoAutorizacaoCompra = Me.FraSelecaoAutorizacaoCompra,
            .TxtConverteOrgao = Me.TxtConverteOrgao,
            .TxtConverteBens = Me.TxtConverteBens,
            .TxtConverteObras = Me.TxtConverteObras,
            .TxtConverteLocalFisico = Me.TxtConverteLocalFisico,
            .txtConverteMat = Me.txtConverteMat,
            .optNaoImprimeDevolucaoReq = Me.optNaoImprimeDevolucaoReq,
            .optNaoImprimeDevolucaoNota = Me.optNaoImprimeDevolucaoNota,
            .optNaoImprimeReqAp = Me.optNaoImprimeReqAp,
            .optNaoImprimeReciboAp = Me.optNaoImprimeReciboAp,
            .optCGCCPF = Me.optCGCCPF
            }
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Métodos de eventos da interface com o usuário
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub chkNotaRecebimento_Click() Handles chkNotaRecebimento.Click
        ' Like every handler below, this does no work of its own; the call through Controlador
        ' also creates the controller if no earlier event has done so.
        Controlador.chkNotaRecebimento_Click()
    End Sub


    Private Sub chkValidaNFe_Leave() Handles chkValidaNFe.Leave
        ' The window handle of the form's ActiveControl is read late-bound through CObj, so hWnd
        ' is looked up at run time and this line compiles only with Option Strict Off. It is
        ' passed to the controller together with the handle of chkControlaUsuarioOrgao.
        Controlador.chkValidaNFe_Leave(CObj(Me.ActiveControl).hWnd, chkControlaUsuarioOrgao.hWnd)
    End Sub


    ''' <summary>
    ''' The year mask's Enter and Leave are forwarded as a pair, letting the controller respond both
    ''' when the field gains focus and when it loses it.
    ''' </summary>
    Private Sub mskAno_Enter() Handles mskAno.Enter
        Controlador.mskAno_Enter()
    End Sub


    Private Sub mskAno_Leave() Handles mskAno.Leave
        Controlador.mskAno_Leave()
    End Sub


    ''' <summary>
    ''' The ButtonClick handlers in this group pass no arguments, because the controller already
    ''' holds the mask's reference from CriaAssociaControlador and can reach it directly.
    ''' </summary>
    Private Sub mskcdPedidoBens_ButtonClick() Handles mskcdPedidoBens.ButtonClick
        Controlador.mskcdPedidoBens_ButtonClick()
    End Sub


    Private Sub mskcdPedidoObras_ButtonClick() Handles mskcdPedidoObras.ButtonClick
        Controlador.mskcdPedidoObras_ButtonClick()
    End Sub


    Private Sub mskcdRequisicaoBens_ButtonClick() Handles mskcdRequisicaoBens.ButtonClick
        Controlador.mskcdRequisicaoBens_ButtonClick()
    End Sub


    Private Sub mskcdRequisicaoObras_ButtonClick() Handles mskcdRequisicaoObras.ButtonClick
        Controlador.mskcdRequisicaoObras_ButtonClick()
    End Sub


    Private Sub mskcdAcerto_ButtonClick() Handles mskcdAcerto.ButtonClick
        Controlador.mskcdAcerto_ButtonClick()
    End Sub


    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub


    Private Sub mskcdDevNota_ButtonClick() Handles mskcdDevNota.ButtonClick
        Controlador.mskcdDevNota_ButtonClick()
    End Sub


    Private Sub mskcdDevRequisicao_ButtonClick() Handles mskcdDevRequisicao.ButtonClick
        Controlador.mskcdDevRequisicao_ButtonClick()
    End Sub


    Private Sub mskcdEtiquetaMaterial_ButtonClick() Handles mskcdEtiquetaMaterial.ButtonClick
        Controlador.mskcdEtiquetaMaterial_ButtonClick()
    End Sub


    Private Sub mskcdMunicipio_ButtonClick() Handles mskcdMunicipio.ButtonClick
        Controlador.mskcdMunicipio_ButtonClick()
    End Sub


    Private Sub mskcdOrgao_ButtonClick() Handles mskcdOrgao.ButtonClick
        Controlador.mskcdOrgao_ButtonClick()
    End Sub


    Private Sub mskcdPais_ButtonClick() Handles mskcdPais.ButtonClick
        Controlador.mskcdPais_ButtonClick()
    End Sub


    Private Sub mskcdPedido_ButtonClick() Handles mskcdPedido.ButtonClick
        Controlador.mskcdPedido_ButtonClick()
    End Sub


    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub


    Private Sub mskcdRecibo_ButtonClick() Handles mskcdRecibo.ButtonClick
        Controlador.mskcdRecibo_ButtonClick()
    End Sub


    Private Sub mskcdRequisicao_ButtonClick() Handles mskcdRequisicao.ButtonClick
        Controlador.mskcdRequisicao_ButtonClick()
    End Sub


    Private Sub mskcdTransferencia_ButtonClick() Handles mskcdTransferencia.ButtonClick
        Controlador.mskcdTransferencia_ButtonClick()
    End Sub


    Private Sub mskcdUF_ButtonClick() Handles mskcdUF.ButtonClick
        Controlador.mskcdUF_ButtonClick()
    End Sub


    Private Sub mskNFe_ButtonClick() Handles mskNFe.ButtonClick
        ' Unlike the other mask buttons, the NFe and NFSe masks pass their own window handle along
        ' with the click.
        Controlador.mskNFe_ButtonClick(mskNFe.hWnd)

    End Sub


    ''' <summary>
    ''' The NFe mask also forwards Leave, so the controller sees both the button click and the
    ''' moment focus leaves the field.
    ''' </summary>
    Private Sub mskNFe_Leave() Handles mskNFe.Leave
        Controlador.mskNFe_Leave()
    End Sub


    Private Sub mskNFSe_ButtonClick() Handles mskNFSe.ButtonClick
        Controlador.mskNFSe_ButtonClick(mskNFSe.hWnd)
    End Sub


    Private Sub mskNFSe_Leave() Handles mskNFSe.Leave
        Controlador.mskNFSe_Leave()
    End Sub


    ''' <summary>
    ''' The receipt-note mask forwards both its button click and its Leave, like the NFe masks, but
    ''' passes no handle.
    ''' </summary>
    Private Sub mskNotaRecebimento_ButtonClick() Handles mskNotaRecebimento.ButtonClick
        Controlador.mskNotaRecebimento_ButtonClick()
    End Sub


    Private Sub mskNotaRecebimento_Leave() Handles mskNotaRecebimento.Leave
        Controlador.mskNotaRecebimento_Leave()
    End Sub


    ''' <summary>
    ''' The two requisition option buttons each forward their own Click, so the controller receives
    ''' a separate call for each choice.
    ''' </summary>
    Private Sub optExisteRequisicao_Click() Handles optExisteRequisicao.Click
        Controlador.optExisteRequisicao_Click()
    End Sub


    Private Sub optNaoExisteRequisicao_Click() Handles optNaoExisteRequisicao.Click
        Controlador.optNaoExisteRequisicao_Click()
    End Sub


    ''' <summary>
    ''' The button bar's Grava event is forwarded unchanged; nothing on the form runs before or
    ''' after the controller call.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only when something invokes it explicitly; whoever calls
    ''' it gets the controller's load logic followed by the visual adjustments below.
    ''' </summary>
    Private Sub Form_Load()
        ' The controller's load runs first, so the border, colour and position settings that
        ' follow are applied afterwards. They override any value the controller gives those same
        ' properties during its load.
        Controlador.Form_Load()

        ' Each page picture box, including the print page, gets BorderStyle 0 on its own line; a
        ' new page box would need its own assignment here.
        picPagina1.BorderStyle = 0
        picPagina2.BorderStyle = 0
        picPagina3.BorderStyle = 0
        picPagina4.BorderStyle = 0
        picPagina5.BorderStyle = 0
        picPagina6.BorderStyle = 0
        picPaginaImpressao.BorderStyle = 0

        ' Frames 12 to 18 take the system Control colour, so their background follows the user's
        ' Windows colour scheme rather than a fixed value.
        Frame12.BackColor = System.Drawing.SystemColors.Control
        Frame13.BackColor = System.Drawing.SystemColors.Control
        Frame14.BackColor = System.Drawing.SystemColors.Control
        Frame15.BackColor = System.Drawing.SystemColors.Control
        Frame16.BackColor = System.Drawing.SystemColors.Control
        Frame17.BackColor = System.Drawing.SystemColors.Control
        Frame18.BackColor = System.Drawing.SystemColors.Control

        'Move o campo Foco para fora do Frame (Resolve o problema de ficar perdido embaixo do Label de título)
        txtFoco.Left = 7200

    End Sub

    ''' <summary>
    ''' Like Form_Load, this has no Handles clause and only forwards to the controller when called.
    ''' </summary>
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub


    ''' <summary>
    ''' The Leave handlers in this group forward with no arguments; any check of the entered code is
    ''' done by the controller through its own reference to the mask.
    ''' </summary>
    Private Sub mskcdAcerto_Leave() Handles mskcdAcerto.Leave
        Controlador.mskcdAcerto_Leave()
    End Sub


    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub


    Private Sub mskcdDevNota_Leave() Handles mskcdDevNota.Leave
        Controlador.mskcdDevNota_Leave()
    End Sub


    Private Sub mskcdDevRequisicao_Leave() Handles mskcdDevRequisicao.Leave
        Controlador.mskcdDevRequisicao_Leave()
    End Sub


    Private Sub mskcdEtiquetaMaterial_Leave() Handles mskcdEtiquetaMaterial.Leave
        Controlador.mskcdEtiquetaMaterial_Leave()
    End Sub


    Private Sub mskcdMunicipio_Leave() Handles mskcdMunicipio.Leave
        Controlador.mskcdMunicipio_Leave()
    End Sub


    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        Controlador.mskcdOrgao_Leave()
    End Sub


    Private Sub mskcdPais_Leave() Handles mskcdPais.Leave
        Controlador.mskcdPais_Leave()
    End Sub


    Private Sub mskcdPedido_Leave() Handles mskcdPedido.Leave
        Controlador.mskcdPedido_Leave()
    End Sub


    Private Sub mskcdPedidoBens_Leave() Handles mskcdPedidoBens.Leave
        Controlador.mskcdPedidoBens_Leave()
    End Sub


    Private Sub mskcdPedidoObras_Leave() Handles mskcdPedidoObras.Leave
        Controlador.mskcdPedidoObras_Leave()
    End Sub


    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub


    Private Sub mskcdRecibo_Leave() Handles mskcdRecibo.Leave
        Controlador.mskcdRecibo_Leave()
    End Sub


    Private Sub mskcdRequisicao_Leave() Handles mskcdRequisicao.Leave
        Controlador.mskcdRequisicao_Leave()
    End Sub


    Private Sub mskcdRequisicaoBens_Leave() Handles mskcdRequisicaoBens.Leave
        Controlador.mskcdRequisicaoBens_Leave()
    End Sub


    Private Sub mskcdRequisicaoObras_Leave() Handles mskcdRequisicaoObras.Leave
        Controlador.mskcdRequisicaoObras_Leave()
    End Sub


    Private Sub mskcdTransferencia_Leave() Handles mskcdTransferencia.Leave
        Controlador.mskcdTransferencia_Leave()
    End Sub


    Private Sub mskcdUF_Leave() Handles mskcdUF.Leave
        Controlador.mskcdUF_Leave()
    End Sub


    ''' <summary>
    ''' The button bar reports events other than Grava through this single event, identified by the
    ''' parEvento string; the string is forwarded verbatim and the form itself acts on no event
    ''' name.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub


    ''' <summary>
    ''' Leaving the tab control as a whole is forwarded separately from the Leave events of the
    ''' fields inside it.
    ''' </summary>
    Private Sub SSTab_Leave() Handles SSTab.Leave
        Controlador.SSTab_Leave()
    End Sub


    ''' <summary>
    ''' Row, col and Value are ByRef here. Text the controller places in Value reaches the grid only
    ''' if the controller's own parameters are also ByRef.
    ''' </summary>
    Private Sub trgNotaRecebimento_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgNotaRecebimento.Fetch
        Controlador.trgNotaRecebimento_Fetch(Row, col, Value)
    End Sub


    ''' <summary>
    ''' Only Value is ByRef in the tooltip request; Row, col and ColumnText are input only, so a
    ''' tooltip text written into Value is all that can flow back to the grid.
    ''' </summary>
    Private Sub trgNotaRecebimento_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgNotaRecebimento.FetchToolTip
        Controlador.trgNotaRecebimento_FetchToolTip(Row, col, ColumnText, Value)
    End Sub


    ''' <summary>
    ''' Cancel is ByRef, so the controller can reject the edited cell by setting it, provided its
    ''' own parameter is ByRef as well.
    ''' </summary>
    Private Sub trgNotaRecebimento_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgNotaRecebimento.CellValidate
        Controlador.trgNotaRecebimento_CellValidate(Row, col, Value, Cancel)
    End Sub


    ''' <summary>
    ''' KeyAscii is passed ByRef through this handler, so a key code changed by the controller can
    ''' reach the text box when the controller's parameter is ByRef too.
    ''' </summary>
    Private Sub txtBensPatr_KeyPress(ByRef KeyAscii As Short) Handles txtBensPatr.KeyPress
        Controlador.txtBensPatr_KeyPress(KeyAscii)
    End Sub


    ''' <summary>
    ''' Each of these text fields forwards both KeyPress and Leave, letting the controller filter
    ''' keys as they are typed and act again when focus moves away.
    ''' </summary>
    Private Sub txtBensPatr_Leave() Handles txtBensPatr.Leave
        Controlador.txtBensPatr_Leave()
    End Sub


    ''' <summary>
    ''' The CNPJ field forwards only Leave, so the controller sees its value only when focus leaves
    ''' the field, not keystroke by keystroke.
    ''' </summary>
    Private Sub txtCNPJ_Leave() Handles txtCNPJ.Leave
        Controlador.txtCNPJ_Leave()
    End Sub


    ''' <summary>
    ''' The TxtConverte fields forward Change, which fires on every edit of their text, including
    ''' edits made by code, not just on focus loss.
    ''' </summary>
    Private Sub TxtConverteBens_Change() Handles TxtConverteBens.Change
        Controlador.TxtConverteBens_Change()
    End Sub


    Private Sub TxtConverteLocalFisico_Change() Handles TxtConverteLocalFisico.Change
        Controlador.TxtConverteLocalFisico_Change()
    End Sub


    Private Sub txtConverteMat_Change() Handles txtConverteMat.Change
        Controlador.txtConverteMat_Change()
    End Sub


    Private Sub TxtConverteObras_Change() Handles TxtConverteObras.Change
        Controlador.TxtConverteObras_Change()
    End Sub


    Private Sub TxtConverteOrgao_Change() Handles TxtConverteOrgao.Change
        Controlador.TxtConverteOrgao_Change()
    End Sub


    ''' <summary>
    ''' Entering txtFoco is forwarded to the controller; Form_Load moves this field with an explicit
    ''' Left assignment.
    ''' </summary>
    Private Sub txtFoco_Enter() Handles txtFoco.Enter
        Controlador.txtFoco_Enter()
    End Sub


    Private Sub txtLocalFisico_KeyPress(ByRef KeyAscii As Short) Handles txtLocalFisico.KeyPress
        Controlador.txtLocalFisico_KeyPress(KeyAscii)
    End Sub


    Private Sub txtLocalFisico_Leave() Handles txtLocalFisico.Leave
        Controlador.txtLocalFisico_Leave()
    End Sub


    Private Sub txtMaterialConsumo_KeyPress(ByRef KeyAscii As Short) Handles txtMaterialConsumo.KeyPress
        Controlador.txtMaterialConsumo_KeyPress(KeyAscii)
    End Sub


    Private Sub txtMaterialConsumo_Leave() Handles txtMaterialConsumo.Leave
        Controlador.txtMaterialConsumo_Leave()
    End Sub


    Private Sub txtObrasServico_KeyPress(ByRef KeyAscii As Short) Handles txtObrasServico.KeyPress
        Controlador.txtObrasServico_KeyPress(KeyAscii)
    End Sub


    Private Sub txtObrasServico_Leave() Handles txtObrasServico.Leave
        Controlador.txtObrasServico_Leave()
    End Sub


    Private Sub txtOrgao_KeyPress(ByRef KeyAscii As Short) Handles txtOrgao.KeyPress
        Controlador.txtOrgao_KeyPress(KeyAscii)
    End Sub


    Private Sub txtOrgao_Leave() Handles txtOrgao.Leave
        Controlador.txtOrgao_Leave()
    End Sub


    ''' <summary>
    ''' txtUF forwards a button click as well as KeyPress and Leave, combining button lookup and
    ''' typed entry on one field.
    ''' </summary>
    Private Sub txtUF_ButtonClick() Handles txtUF.ButtonClick
        Controlador.txtUF_ButtonClick()
    End Sub


    Private Sub txtUF_KeyPress(ByRef KeyAscii As Short) Handles txtUF.KeyPress
        Controlador.txtUF_KeyPress(KeyAscii)
    End Sub


    Private Sub txtUF_Leave() Handles txtUF.Leave
        Controlador.txtUF_Leave()
    End Sub


    ''' <summary>
    ''' The rounding-value field forwards four events: Enter, KeyDown with KeyCode and Shift,
    ''' KeyPress and Leave. This gives the controller every point from focus gain through each key
    ''' to focus loss.
    ''' </summary>
    Private Sub txtVlArredondamentoNota_Enter() Handles txtVlArredondamentoNota.Enter
        Controlador.txtVlArredondamentoNota_Enter()
    End Sub


    ''' <summary>
    ''' KeyCode and Shift are both ByRef, so a change the controller makes to either can reach the
    ''' text box when the controller's parameters match.
    ''' </summary>
    Private Sub txtVlArredondamentoNota_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtVlArredondamentoNota.KeyDown
        Controlador.txtVlArredondamentoNota_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' KeyAscii is passed ByRef, so a key code changed by the controller can reach the text box
    ''' when the controller's parameter is ByRef too.
    ''' </summary>
    Private Sub txtVlArredondamentoNota_KeyPress(ByRef KeyAscii As Short) Handles txtVlArredondamentoNota.KeyPress
        Controlador.txtVlArredondamentoNota_KeyPress(KeyAscii)
    End Sub


    ''' <summary>
    ''' Leave is the last of the four rounding-field events forwarded, given to the controller once
    ''' focus moves away.
    ''' </summary>
    Private Sub txtVlArredondamentoNota_Leave() Handles txtVlArredondamentoNota.Leave
        Controlador.txtVlArredondamentoNota_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Owned components are released only on an explicit Dispose, and the base form is always
    ''' disposed afterwards.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is disposed only when disposing is True, which is the explicit Dispose
            ' path rather than finalization, and only if a component container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally, the base form's cleanup runs even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' These fields are WithEvents, which the Handles clauses above need in order to attach.
    ''' Assigning a new control to one of them moves its handlers to the new control, but the
    ''' controller keeps the reference it was given at creation.
    ''' </summary>
    Public WithEvents mskcdRequisicaoObras As SUControls.SUMask
    Public WithEvents mskcdPedidoBens As SUControls.SUMask
    Public WithEvents mskcdPedidoObras As SUControls.SUMask
    ''' <summary>
    ''' The receipt-note mask and its label are both copied into the controller by
    ''' CriaAssociaControlador.
    ''' </summary>
    Public WithEvents mskNotaRecebimento As SUControls.SUMask
    Public WithEvents lblNotaRecebimento As SUControls.SULabel
    Public WithEvents lblnmPedidoObras As SUControls.SULabel
    Public WithEvents lblnmPedidoBens As SUControls.SULabel
    Public WithEvents lblnmRequisicaoObras As SUControls.SULabel
    Public WithEvents lblnmRequisicaoBens As SUControls.SULabel
    Public WithEvents lblnmEtiquetaMaterial As SUControls.SULabel
    Public WithEvents lblnmAcerto As SUControls.SULabel
    Public WithEvents lblnmPedido As SUControls.SULabel
    Public WithEvents lblnmTransferencia As SUControls.SULabel
    Public WithEvents lblnmDevNota As SUControls.SULabel
    Public WithEvents lblnmDevRequisicao As SUControls.SULabel
    Public WithEvents lblnmRecibo As SUControls.SULabel
    Public WithEvents lblnmRequisicao As SUControls.SULabel
    ''' <summary>
    ''' picPagina3 is one of the page boxes whose BorderStyle Form_Load sets to 0.
    ''' </summary>
    Public WithEvents picPagina3 As SUControls.SUPictureBox
    ''' <summary>
    ''' The receipt-note grid raises Fetch, FetchToolTip and CellValidate, each forwarded with its
    ''' ByRef arguments passed straight through.
    ''' </summary>
    Public WithEvents trgNotaRecebimento As SUControls.SUGrid
    Public WithEvents mskAno As SUControls.SUMask
    Public WithEvents chkNotaRecebimento As SUControls.SUCheckBox
    ''' <summary>
    ''' Frame12 to Frame18 each get the system Control background colour in Form_Load.
    ''' </summary>
    Public WithEvents Frame18 As SUControls.SUFrame
    ''' <summary>
    ''' Each Geral and Ano option-button pair declared next to these frames is copied into the
    ''' controller, so the controller can read or set either member of a pair.
    ''' </summary>
    Public WithEvents optTransferenciaGeral As SUControls.SUOptionButton
    Public WithEvents optTransferenciaAno As SUControls.SUOptionButton
    Public WithEvents Frame17 As SUControls.SUFrame
    Public WithEvents optPedidoGeral As SUControls.SUOptionButton
    Public WithEvents optPedidoAno As SUControls.SUOptionButton
    Public WithEvents Frame16 As SUControls.SUFrame
    Public WithEvents optReciboGeral As SUControls.SUOptionButton
    Public WithEvents optReciboAno As SUControls.SUOptionButton
    Public WithEvents Frame15 As SUControls.SUFrame
    Public WithEvents optAcertoGeral As SUControls.SUOptionButton
    Public WithEvents optAcertoAno As SUControls.SUOptionButton
    Public WithEvents Frame14 As SUControls.SUFrame
    Public WithEvents optDevNotaGeral As SUControls.SUOptionButton
    Public WithEvents optDevNotaAno As SUControls.SUOptionButton
    Public WithEvents Frame13 As SUControls.SUFrame
    Public WithEvents optDevRequisicaoGeral As SUControls.SUOptionButton
    Public WithEvents optDevRequisicaoAno As SUControls.SUOptionButton
    Public WithEvents Frame12 As SUControls.SUFrame
    Public WithEvents optRequisicaoAno As SUControls.SUOptionButton
    Public WithEvents optRequisicaoGeral As SUControls.SUOptionButton
    ''' <summary>
    ''' picPaginaImpressao receives the same BorderStyle 0 as the numbered page boxes.
    ''' </summary>
    Public WithEvents picPaginaImpressao As SUControls.SUPictureBox
    ''' <summary>
    ''' The three receipt-note print options are copied into the controller together with the other
    ''' print options in CriaAssociaControlador.
    ''' </summary>
    Public WithEvents optFormataNotaRecebimento As SUControls.SUOptionButton
    Public WithEvents optImprimeNotaRecebimento As SUControls.SUOptionButton
    Public WithEvents optNaoImprimeNotaRecebimento As SUControls.SUOptionButton

End Class
