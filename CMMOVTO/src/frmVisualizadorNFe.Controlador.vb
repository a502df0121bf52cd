' Partial form class that shows an NFe or NFSe note through a clrVisualizadorNFe controller,
' acting only as a thin shell around it. CriaAssociaControlador builds the controller and hands it
' the form's on-screen controls, so the controller reads and writes the same objects the user
' sees. After that, the load, paint, button-bar and grid tooltip events are forwarded to
' Controlador, and so are the public methods that load a note from permanent or temporary tables.
' Form_Load lets the controller load first, then stacks the NFSe frames over the NFe frames.
Partial Friend Class frmVisualizadorNFe
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrVisualizadorNFe)

    'Required by the Windows Form Designer

    Public Function CriaAssociaControlador() As clrVisualizadorNFe Implements SULibrary.ISUFormControlado(Of clrVisualizadorNFe).CriaAssociaControlador
        Dim Controlador As clrVisualizadorNFe

        ' The controller gets the form itself through its constructor. Every assignment below
        ' copies a reference to a designer control into a controller member of the same name, so a
        ' control renamed or removed here must also change in clrVisualizadorNFe.
        Controlador = New clrVisualizadorNFe(Me)
        With Controlador
            .tabDadosNota = tabDadosNota
            .frmCalculoImpostoNFe = frmCalculoImpostoNFe
            .frmCalculoImpostoNFSe = frmCalculoImpostoNFSe
            .frmItensNFe = frmItensNFe
            .frmItensNFSe = frmItensNFSe

            ' These labels hold the note header, the imported file details and the emitter's
            ' identification and address.
            .lblNrNFe = lblNrNFe
            .lblDtEmissao = lblDtEmissao
            .lblDestinatario = lblDestinatario
            .lblNrNotaFiscal = lblNrNotaFiscal
            .lblProtocoloAutorizacao = lblProtocoloAutorizacao
            .lblTpNFe = lblTpNFe
            .lblNrDocumentoDestinatario = lblNrDocumentoDestinatario
            .lblSerie = lblSerie
            .lblNomeArquivo = lblNomeArquivo
            .lblDtArquivo = lblDtArquivo
            .lblSituacaoArquivo = lblSituacaoArquivo
            .lblEmitente = lblEmitente
            .lblEmitentelInscricaoEstadual = lblEmitentelInscricaoEstadual
            .lblEmitenteInscricaoMunicipal = lblEmitenteInscricaoMunicipal
            .lblEmitenteNrDocumento = lblEmitenteNrDocumento
            .lblEmitenteEndereco = lblEmitenteEndereco
            .lblEmitenteMunicipio = lblEmitenteMunicipio
            .lblEmitenteNumero = lblEmitenteNumero
            .lblEmitenteUF = lblEmitenteUF

            ' These are the NFe tax totals. Both product-total labels, suffixed 0 and 1, are
            ' handed over separately.
            .lblImpostoNFeBaseCalcICMS = lblImpostoNFeBaseCalcICMS
            .lblImpostoNFeValorICMS = lblImpostoNFeValorICMS
            .lblImpostoNFeValorICMSSubst = lblImpostoNFeValorICMSSubst
            .lblImpostoNFeValorImportacao = lblImpostoNFeValorImportacao
            .lblImpostoNFeValorIPI = lblImpostoNFeValorIPI
            .lblImpostoNFeValorPIS = lblImpostoNFeValorPIS
            .lblImpostoNFeValorTotalProdutos0 = lblImpostoNFeValorTotalProdutos0
            .lblImpostoNFeValorTotalProdutos1 = lblImpostoNFeValorTotalProdutos1
            .lblImpostoNFeValorFrete = lblImpostoNFeValorFrete
            .lblImpostoNFeValorSeguro = lblImpostoNFeValorSeguro
            .lblImpostoNFeValorDesconto = lblImpostoNFeValorDesconto
            .lblImpostoNFeOutrasDespesas = lblImpostoNFeOutrasDespesas
            .lblImpostoNFeValorCONFIS = lblImpostoNFeValorCONFIS
            .lblImpostoNFeBaseCalcICMSST = lblImpostoNFeBaseCalcICMSST
            .lblImpostoNFeValorTotalNota = lblImpostoNFeValorTotalNota

            ' These labels show the user and date of each import, processing and discard step,
            ' plus the reason for a discard.
            .lblUsuarioImportacao = lblUsuarioImportacao
            .lblDtImportacao = lblDtImportacao
            .lblUsuarioProcessamento = lblUsuarioProcessamento
            .lblDtProcessamento = lblDtProcessamento
            .lblUsuarioDescarte = lblUsuarioDescarte
            .lblDtDescarte = lblDtDescarte
            .lblMotivoDescarte = lblMotivoDescarte

            ' The three grids and the service-description text box are shared the same way, so the
            ' controller fills them directly.
            .trgOcorrencias = trgOcorrencias
            .trgItens = trgItens
            .trgCriticas = trgCriticas
            .txtDescricaoServicos = txtDescricaoServicos

            ' These are the NFSe tax and retention labels, kept apart from the NFe set above.
            .lblImpostoNFSeBaseCalc = lblImpostoNFSeBaseCalc
            .lblImpostoNFSeValorISS = lblImpostoNFSeValorISS
            .lblImpostoNFSeOutrasRetencoes = lblImpostoNFSeOutrasRetencoes
            .lblImpostoNFSeValorCredito = lblImpostoNFSeValorCredito
            .lblImpostoNFSeISSRetido = lblImpostoNFSeISSRetido
            .lblImpostoNFSeValorISSRetido = lblImpostoNFSeValorISSRetido
            .lblImpostoNFSeValorDescontoIncondicionado = lblImpostoNFSeValorDescontoIncondicionado
            .lblImpostoNFSeValorDescontoCondicionado = lblImpostoNFSeValorDescontoCondicionado
            .lblImpostoNFSeValorDeducoes = lblImpostoNFSeValorDeducoes
            .lblImpostoNFSePIS = lblImpostoNFSePIS
            .lblImpostoNFSeCONFINS = lblImpostoNFSeCONFINS
            .lblImpostoNFSeINSS = lblImpostoNFSeINSS
            .lblImpostoNFSeValorIR = lblImpostoNFSeValorIR
            .lblImpostoNFSeValorCSLL = lblImpostoNFSeValorCSLL
            .lblImpostoNFSeAliquotaServico = lblImpostoNFSeAliquotaServico
            .lblImpostoNFSeValorLiquido = lblImpostoNFSeValorLiquido
            .lblNFSeValorTotalServicos = lblNFSeValorTotalServicos

            ' The button bar is shared as well. Its OutrosEventos event still reaches the
            ' controller only through the handler further below.
            .sbbButtonBar = sbbButtonBar

            ' The frame and caption labels are passed along with the value labels, so the
            ' controller can reach the labels that name each field as well as those that hold
            ' data.
            .fraDadosEmitentePrestador = fraDadosEmitentePrestador
            .lblCaptionTpNFe = lblCaptionTpNFe
            .lblNumeroNFe = lblNumeroNFe
            .lblCaptionEmitentePrestador = lblCaptionEmitentePrestador
            .lblCaptionNrNotaFiscal = lblCaptionNrNotaFiscal
            .lblCaptionSerie = lblCaptionSerie
        End With
        ' The controller is returned to the caller rather than kept in a field here.
        Return Controlador
    End Function

    Private Sub Form_Load()
        ' The controller's load runs before the frames are repositioned below.
        Controlador.Form_Load()

        ' Each NFSe frame gets the same Top and Left as its NFe counterpart, so both frames of a
        ' pair sit in one place on the tab. Only the position is copied, not the size.
        frmCalculoImpostoNFSe.Top = frmCalculoImpostoNFe.Top
        frmCalculoImpostoNFSe.Left = frmCalculoImpostoNFe.Left

        frmItensNFSe.Top = frmItensNFe.Top
        frmItensNFSe.Left = frmItensNFe.Left
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        ' The event name is passed on unchanged, and the controller decides what it means.
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub trgCriticas_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgCriticas.FetchToolTip
        ' Value is ByRef, so the text the controller writes into it comes back to the grid as the
        ' tooltip.
        Controlador.trgCriticas_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Private Sub trgItens_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgItens.FetchToolTip
        Controlador.trgItens_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    ''' <summary>
    ''' The temporary variant takes the table names for the note, its items and its criticisms,
    ''' while subCarregaNFe takes only the number and type.
    ''' </summary>
    Public Sub subCarregaNFeTemp(ByVal parNrNFe As String, ByVal parTpNFe As Global.CM.Comum.enumTipoNFe, ByVal parNmTabelaNFe As String, ByVal parNmTabelaNFeItens As String, ByVal parNmTabelaNFeCriticas As String)
        Controlador.subCarregaNFeTemp(parNrNFe, parTpNFe, parNmTabelaNFe, parNmTabelaNFeItens, parNmTabelaNFeCriticas)
    End Sub
    Public Sub subCarregaNFe(ByVal parNrNFe As String, ByVal parTpNFe As Global.CM.Comum.enumTipoNFe)
        Controlador.subCarregaNFe(parNrNFe, parTpNFe)
    End Sub
    ''' <summary>
    ''' The NFSe loaders also need the provider's CPF or CNPJ. The temporary NFSe variant takes no
    ''' items table, only the note and criticism tables.
    ''' </summary>
    Public Sub subCarregaNFSe(ByVal parNrNFe As String, ByVal parNrCpfCnpjPrestador As String, ByVal parTpNFSe As Global.CM.Comum.enumTipoNFSe)
        Controlador.subCarregaNFSe(parNrNFe, parNrCpfCnpjPrestador, parTpNFSe)
    End Sub
    Public Sub subCarregaNFSeTemp(ByVal parNrNFSe As String, ByVal parNrCpfCnpjPrestador As String, ByVal parTpNFSe As Global.CM.Comum.enumTipoNFSe, ByVal parNmTabelaNFSe As String, ByVal parNmTabelaNFSeCriticas As String)
        Controlador.subCarregaNFSeTemp(parNrNFSe, parNrCpfCnpjPrestador, parTpNFSe, parNmTabelaNFSe, parNmTabelaNFSeCriticas)
    End Sub

    Public Sub Fechar()
        ' Closing is left entirely to the controller.
        Controlador.Fechar()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The components field is Nothing when the designer created no components, so the
            ' check skips that call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
