' Keeps the screen for managing NF-e and NFS-e documents as a thin view: nearly every control
' event is forwarded to a clrGerenciaNFE controller that is created on first use and handed
' references to the form's controls. The form does only a few layout jobs itself. It shifts frames
' up or down when the critique combo or the local-path box is shown or hidden, resizes the number
' field by document type, stacks the emitter fields on load, and places the discard panel. Where
' the form changes layout itself, the order against the controller call differs by handler, and
' each order is noted where it matters.
#Region " Options "

Option Strict Off
Option Explicit On

#End Region

Partial Friend Class frmGerenciaNFE
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrGerenciaNFE)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the first read of that property.
    ''' </summary>
    Private glfControlador As clrGerenciaNFE
    Public ReadOnly Property Controlador() As clrGerenciaNFE Implements SULibrary.ISUFormControlado(Of clrGerenciaNFE).Controlador
        Get
            ' Every handler reaches the controller through this property, so the first event or
            ' load creates it and later calls reuse the same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new controller; only the one made through Controlador is cached. The
    ''' controller sees exactly the controls assigned here, so a control it must use has to be added
    ''' to this list.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrGerenciaNFE Implements SULibrary.ISUFormControlado(Of clrGerenciaNFE).CriaAssociaControlador
        ' Go by the mapping as written: the controller's Label14 and Label11 receive Label1_004
        ' and Label1_001. The date fields the Leave handlers read back through Controlador are
        ' these same control objects.
        Dim lclControladorNovo As New clrGerenciaNFE(Me) With {
            .cboSituacao = Me.cboSituacao,
            .cboCritica = Me.cboCritica,
            .cboTpNFE_NFSE = Me.cboTpNFE_NFSE,
            .mskNrNFE_NFSE = Me.mskNrNFE_NFSE,
            .mskNrCNPJEmitente = Me.mskNrCNPJEmitente,
            .mskNrCPFEmitente = Me.mskNrCPFEmitente,
            .mskNrInscricaoEstadualEmitente = Me.mskNrInscricaoEstadualEmitente,
            .mskNrInscricaoMunicipalEmitente = Me.mskNrInscricaoMunicipalEmitente,
            .mskNrProtocolo = Me.mskNrProtocolo,
            .mskCdUsuarioImportacao = Me.mskCdUsuarioImportacao,
            .mskCdUsuarioProcessamento = Me.mskCdUsuarioProcessamento,
            .txtLocalNFE_NFSE = Me.txtLocalNFE_NFSE,
            .btnCancelarDescarte = Me.btnCancelarDescarte,
            .btnCancelarProcessamento = Me.btnCancelarProcessamento,
            .btnGravar = Me.btnGravar,
            .cboMotivoDescarte = Me.cboMotivoDescarte,
            .lblCritica = Me.lblCritica,
            .fraInformacoesGerais = Me.fraInformacoesGerais,
            .fraImportacao = Me.fraImportacao,
            .fraDescarte = Me.fraDescarte,
            .fraProcessamento = Me.fraProcessamento,
            .lblADataRecebimentoArquivo = Me.lblADataRecebimentoArquivo,
            .mskCdUsuarioDescarte = Me.mskCdUsuarioDescarte,
            .lblTpNFE_NFSE = Me.lblTpNFE_NFSE,
            .fraEmitente = Me.fraEmitente,
            .sbbButtonBar = Me.sbbButtonBar,
            .SSTabNota = Me.SSTabNota,
            .pnlProgresso = Me.pnlProgresso,
            .progressBar = Me.progressBar,
            .lblStatusProgresso = Me.lblStatusProgresso,
            .trgDocumentos = Me.trgDocumentos,
            .mskCdMotivoDescarte = Me.mskCdMotivoDescarte,
            .pnlMovDescarte = Me.pnlMovDescarte,
            .txtSaida = Me.txtSaida,
            .mskDtDescarte0 = Me.mskDtDescarte0,
            .mskDtDescarte1 = Me.mskDtDescarte1,
            .Label14 = Me.Label1_004,
            .Label11 = Me.Label1_001,
            .Label10 = Me.Label10,
            .Label12 = Me.Label12,
            .mskDtProcessamento0 = Me.mskDtProcessamento0,
            .mskDtProcessamento1 = Me.mskDtProcessamento1,
            .optTpDocPesqEmitente0 = Me.optTpDocPesqEmitente0,
            .optTpDocPesqEmitente1 = Me.optTpDocPesqEmitente1,
            .optTpDocPesqEmitente2 = Me.optTpDocPesqEmitente2,
            .optTpDocPesqEmitente3 = Me.optTpDocPesqEmitente3,
            .mskDtEmissao0 = Me.mskDtEmissao0,
            .mskDtEmissao1 = Me.mskDtEmissao1,
            .optTpDocumento0 = Me.optTpDocumento0,
            .optTpDocumento1 = Me.optTpDocumento1,
            .mskDtImportacao1 = Me.mskDtImportacao1,
            .mskDtImportacao0 = Me.mskDtImportacao0,
            .mskDtRecebimentoArquivo0 = Me.mskDtRecebimentoArquivo0,
            .mskDtRecebimentoArquivo1 = Me.mskDtRecebimentoArquivo1
        }
        Return lclControladorNovo

    End Function

#Region "Trecho a ser movido para o void da classe!! Nunca deve ser usado!!"

    Private Sub btnCancelarDescarte_Click() Handles btnCancelarDescarte.Click
        Controlador.btnCancelarDescarte_Click()
    End Sub

    Private Sub btnCancelarProcessamento_Click() Handles btnCancelarProcessamento.Click
        Controlador.btnCancelarProcessamento_Click()
    End Sub

    Private Sub btnGravar_Click() Handles btnGravar.Click
        Controlador.btnGravar_Click()
    End Sub

    ''' <summary>
    ''' Moves controls by fixed steps of 375 so that frames below stay packed when cboCritica or
    ''' txtLocalNFE_NFSE appears or disappears. Then it passes the same flags to the controller.
    ''' </summary>
    Private Sub subExibeCampo(ByVal parTxtLocal As Boolean, ByVal parCboCritica As Boolean)
        ' Holds the running vertical offset. Int16 is enough, since the most it can reach is plus
        ' or minus 750.
        Dim margemControle As Int16 = 0

        'Alterando margemControle de acordo com o controle exibido
        'Para o controle CboCritica
        If Me.cboCritica.Visible <> parCboCritica Then
            ' A change in cboCritica's visibility moves everything below it. The comparison reads
            ' Visible as it stands now, before the controller is called at the end.
            If parCboCritica = True Then
                margemControle = margemControle + 375
            Else
                margemControle = margemControle - 375
            End If
        End If

        'Modificando o Top do TxtLocalNFE_NFSE
        Me.txtLocalNFE_NFSE.Top = Me.txtLocalNFE_NFSE.Top + margemControle

        'Para o TxtLocal
        If Me.txtLocalNFE_NFSE.Visible <> parTxtLocal Then
            If parTxtLocal = True Then
                margemControle = margemControle + 375
            Else
                margemControle = margemControle - 375
            End If
        End If

        ' The frames and the receipt-date fields sit below both optional controls, so they take
        ' the combined offset. For example, with cboCritica hidden and the text box visible, a
        ' call with (False, True) gives +375 then -375. The text box moves down 375, but the
        ' frames end up where they were.
        Me.fraInformacoesGerais.Top = Me.fraInformacoesGerais.Top + margemControle
        Me.fraImportacao.Top = Me.fraImportacao.Top + margemControle
        Me.fraDescarte.Top = Me.fraDescarte.Top + margemControle
        Me.fraProcessamento.Top = Me.fraProcessamento.Top + margemControle
        Me.mskDtRecebimentoArquivo0.Top = Me.mskDtRecebimentoArquivo0.Top + margemControle
        Me.mskDtRecebimentoArquivo1.Top = Me.mskDtRecebimentoArquivo1.Top + margemControle
        Me.lblADataRecebimentoArquivo.Top = Me.lblADataRecebimentoArquivo.Top + margemControle

        ' The controller gets the flags after the layout math. If this call came first, any change
        ' it made to visibility would zero the deltas above.
        Controlador.subExibeCampo(parTxtLocal, parCboCritica)

    End Sub

    ''' <summary>
    ''' The controller handles the selection first. Then the layout is chosen from the ItemData
    ''' value of the selected item rather than from its list position.
    ''' </summary>
    Private Sub cboSituacao_Click() Handles cboSituacao.Click

        Controlador.cboSituacao_Click()
        Select Case Me.cboSituacao.ItemData(cboSituacao.ListIndex)
            Case 6  'Erro
                subExibeCampo(False, True)
            Case 2, 3 'Descartada, Gravada com Erro
                subExibeCampo(True, False)
            ' These codes keep the layout unchanged, whatever is currently shown.
            Case 1, 4, 5, 7, 8

            ' Any other code hides both optional controls and moves the frames back up by whatever
            ' they now take.
            Case Else
                subExibeCampo(False, False)
        End Select
    End Sub

    Private Sub mskCdUsuarioDescarte_ButtonClick() Handles mskCdUsuarioDescarte.ButtonClick
        Controlador.mskCdUsuarioDescarte_ButtonClick()
    End Sub

    Private Sub mskCdUsuarioImportacao_ButtonClick() Handles mskCdUsuarioImportacao.ButtonClick
        Controlador.mskCdUsuarioImportacao_ButtonClick()
    End Sub

    Private Sub mskCdUsuarioImportacao_Leave() Handles mskCdUsuarioImportacao.Leave
        Controlador.mskCdUsuarioImportacao_Leave()
    End Sub

    Private Sub mskCdUsuarioProcessamento_ButtonClick() Handles mskCdUsuarioProcessamento.ButtonClick
        Controlador.mskCdUsuarioProcessamento_ButtonClick()
    End Sub

    Private Sub mskDtRecebimentoArquivo0_Leave() Handles mskDtRecebimentoArquivo0.Leave
        ' Both receipt-date fields share one controller method and are told apart by the control
        ' passed in. The other date pairs below follow the same pattern.
        Controlador.mskDtRecebimentoArquivo_Leave(Controlador.mskDtRecebimentoArquivo0)
    End Sub
    Private Sub mskDtRecebimentoArquivo1_Leave() Handles mskDtRecebimentoArquivo1.Leave
        Controlador.mskDtRecebimentoArquivo_Leave(Controlador.mskDtRecebimentoArquivo1)
    End Sub
    Private Sub mskDtDescarte_Leave0() Handles mskDtDescarte0.Leave
        ' This pair passes the form's own field, which is the same object the controller was
        ' given.
        Controlador.mskDtDescarte_Leave(Me.mskDtDescarte0)
    End Sub
    Private Sub mskDtDescarte_Leave1() Handles mskDtDescarte1.Leave
        Controlador.mskDtDescarte_Leave(Me.mskDtDescarte1)
    End Sub
    Private Sub mskdtEmissao0_Leave() Handles mskDtEmissao0.Leave
        Controlador.mskdtEmissao_Leave(Controlador.mskDtEmissao0)
    End Sub
    Private Sub mskdtEmissao1_Leave() Handles mskDtEmissao1.Leave
        Controlador.mskdtEmissao_Leave(Controlador.mskDtEmissao1)
    End Sub
    Private Sub mskDtImportacao0_Leave() Handles mskDtImportacao0.Leave
        Controlador.mskDtImportacao_Leave(Controlador.mskDtImportacao0)
    End Sub
    Private Sub mskDtImportacao1_Leave() Handles mskDtImportacao1.Leave
        Controlador.mskDtImportacao_Leave(Controlador.mskDtImportacao1)
    End Sub
    Private Sub mskDtProcessamento0_Leave() Handles mskDtProcessamento0.Leave
        Controlador.mskDtProcessamento_Leave(Controlador.mskDtProcessamento0)
    End Sub
    Private Sub mskDtProcessamento1_Leave() Handles mskDtProcessamento1.Leave
        Controlador.mskDtProcessamento_Leave(Controlador.mskDtProcessamento1)
    End Sub
    Private Sub mskNrCNPJEmitente_ButtonClick() Handles mskNrCNPJEmitente.ButtonClick
        Controlador.mskNrCNPJEmitente_ButtonClick()
    End Sub
    Private Sub mskNrCNPJEmitente_Leave() Handles mskNrCNPJEmitente.Leave
        Controlador.mskNrCNPJEmitente_Leave()
    End Sub
    Private Sub mskNrCPFEmitente_ButtonClick() Handles mskNrCPFEmitente.ButtonClick
        Controlador.mskNrCPFEmitente_ButtonClick()
    End Sub

    Private Sub mskNrCPFEmitente_Leave() Handles mskNrCPFEmitente.Leave
        Controlador.mskNrCPFEmitente_Leave()
    End Sub
    Private Sub mskNrInscricaoEstadualEmitente_ButtonClick() Handles mskNrInscricaoEstadualEmitente.ButtonClick
        Controlador.mskNrInscricaoEstadualEmitente_ButtonClick()
    End Sub
    Private Sub mskNrInscricaoEstadualEmitente_Leave() Handles mskNrInscricaoEstadualEmitente.Leave
        Controlador.mskNrInscricaoEstadualEmitente_Leave()
    End Sub
    Private Sub mskNrInscricaoMunicipalEmitente_ButtonClick() Handles mskNrInscricaoMunicipalEmitente.ButtonClick
        Controlador.mskNrInscricaoMunicipalEmitente_ButtonClick()
    End Sub
    Private Sub mskNrInscricaoMunicipalEmitente_Leave() Handles mskNrInscricaoMunicipalEmitente.Leave
        Controlador.mskNrInscricaoMunicipalEmitente_Leave()
    End Sub
    Private Sub mskNrNFE_NFSE_Leave() Handles mskNrNFE_NFSE.Leave
        Controlador.mskNrNFE_NFSE_Leave()
    End Sub
    Private Sub mskNrProtocolo_Leave() Handles mskNrProtocolo.Leave
        Controlador.mskNrProtocolo_Leave()
    End Sub
    Private Sub optTpDocPesqEmitente0_Click() Handles optTpDocPesqEmitente0.Click
        Controlador.optTpDocPesqEmitente0_Click()
    End Sub
    Private Sub optTpDocPesqEmitente1_Click() Handles optTpDocPesqEmitente1.Click
        Controlador.optTpDocPesqEmitente1_Click()
    End Sub
    Private Sub optTpDocPesqEmitente2_Click() Handles optTpDocPesqEmitente2.Click
        Controlador.optTpDocPesqEmitente2_Click()
    End Sub
    Private Sub optTpDocPesqEmitente3_Click() Handles optTpDocPesqEmitente3.Click
        Controlador.optTpDocPesqEmitente3_Click()
    End Sub

    ''' <summary>
    ''' The number field's width and the frame caption are set before the controller runs, so the
    ''' controller sees the resized field.
    ''' </summary>
    Private Sub optTpDocumento0_Click() Handles optTpDocumento0.Click
        Me.mskNrNFE_NFSE.Width = 5715
        Me.fraInformacoesGerais.Caption = "Informações Gerais da NF-e"
        Controlador.optTpDocumento0_Click()
    End Sub
    Private Sub optTpDocumento1_Click() Handles optTpDocumento1.Click
        ' The NFS-e number field is narrower than the NF-e one, 2265 against 5715 in the form's
        ' units.
        Me.mskNrNFE_NFSE.Width = 2265
        Me.fraInformacoesGerais.Caption = "Informações Gerais da NFS-e"
        Controlador.optTpDocumento1_Click()
    End Sub
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The controller loads first. The form then fixes positions that the layout depends on.
    ''' </summary>
    Private Sub Form_Load()

        Controlador.Form_Load()

        ' All four emitter document fields take the same spot, 900 from the top and 150 from the
        ' left, so they overlap inside the emitter frame.
        Me.mskNrCPFEmitente.Top = 900
        Me.mskNrCPFEmitente.Left = 150

        Me.mskNrCNPJEmitente.Top = 900
        Me.mskNrCNPJEmitente.Left = 150

        Me.mskNrInscricaoMunicipalEmitente.Top = 900
        Me.mskNrInscricaoMunicipalEmitente.Left = 150

        Me.mskNrInscricaoEstadualEmitente.Top = 900
        Me.mskNrInscricaoEstadualEmitente.Left = 150

        ' Processing and discard frames share one position, so they occupy the same area of the
        ' screen.
        Me.fraProcessamento.Left = Me.fraDescarte.Left
        Me.fraProcessamento.Top = Me.fraDescarte.Top

    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is handed on to the controller's Form_Unload as received.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    ''' <summary>
    ''' Toolbar events without their own handler arrive here by name.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        ' Only the "Descarta" event repositions the discard panel. This happens before the
        ' controller handles the event.
        If parEvento = "Descarta" Then
            pnlMovDescarte.Top = 3030
            pnlMovDescarte.Left = 4110
        End If
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    ''' <summary>
    ''' PreviousTab is not passed on; the controller is only told that a tab was clicked.
    ''' </summary>
    Private Sub SSTabNota_Click(ByRef PreviousTab As Short) Handles SSTabNota.Click
        Controlador.SSTabNota_Click()
    End Sub

    ''' <summary>
    ''' Only the row and column reach the controller; the mouse button argument is dropped.
    ''' </summary>
    Private Sub trgDocumentos_DblClickExt(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short) Handles trgDocumentos.DblClickExt
        Controlador.trgDocumentos_DblClickExt(Row, Col)
    End Sub

    ''' <summary>
    ''' Row, col and Value are forwarded to the controller as received, so the cell text shown in
    ''' the grid comes from the controller.
    ''' </summary>
    Private Sub trgDocumentos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDocumentos.Fetch
        Controlador.trgDocumentos_Fetch(Row, col, Value)
    End Sub

    ''' <summary>
    ''' Same forwarding for tooltips, with the column text also passed to the controller.
    ''' </summary>
    Private Sub trgDocumentos_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgDocumentos.FetchToolTip
        Controlador.trgDocumentos_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Public Sub trgDocumentos_Click() Handles trgDocumentos.Click
        Controlador.trgDocumentos_Click()
    End Sub
    Private Sub txtLocalNFE_NFSE_ButtonClick() Handles txtLocalNFE_NFSE.ButtonClick

        ' The controller gets the text box's window handle along with the button click.
        Controlador.txtLocalNFE_NFSE_ButtonClick(Me.txtLocalNFE_NFSE.hWnd)
    End Sub

    Private Sub txtLocalNFE_NFSE_Leave() Handles txtLocalNFE_NFSE.Leave
        Controlador.txtLocalNFE_NFSE_Leave()
    End Sub


#End Region


    ''' <summary>
    ''' The save toolbar event goes straight to the controller, like the other toolbar actions.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()

    End Sub

End Class
