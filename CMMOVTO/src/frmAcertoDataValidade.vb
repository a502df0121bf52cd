Partial Class frmAcertoDataValidade
    Implements SULibrary.ISUFormControlado(Of clrAcertoDataValidade)

#Region "Controlador"
    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one controller for the life of
    ''' the form.
    ''' </summary>
    Dim glfControlador As clrAcertoDataValidade = Nothing
    ''' -------------------------------------------------------------------------------
    ''' Project	 : CMMOVTO
    ''' Class	 : frmAcertoDataValidade
    ''' 
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Propriedade inserida automaticamente para expor o objeto controlador do formulário
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public ReadOnly Property Controlador() As clrAcertoDataValidade Implements SULibrary.ISUFormControlado(Of clrAcertoDataValidade).Controlador
        Get
            ' Created on first use, so the first access must come after InitializeComponent;
            ' CriaAssociaControlador copies the control references, and an earlier call would
            ' cache a controller holding Nothing for every control.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' -------------------------------------------------------------------------------
    ''' Project	 : CMMOVTO
    ''' Class	 : frmAcertoDataValidade
    ''' 
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Método inserido automaticamente para criar o objeto controlador deste formulário
    ''' é instanciado, e atribuídos as referências aos controles criados no designer.
    ''' </summary>
    ''' <returns>
    ''' Retorna o controlador criado.
    ''' </returns>
    ''' <remarks>
    ''' Se houver alguma propriedade do controlador que será instanciado, ela pode ser
    ''' atribuída neste método.
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    '''
    Public Function CriaAssociaControlador() As clrAcertoDataValidade Implements SULibrary.ISUFormControlado(Of clrAcertoDataValidade).CriaAssociaControlador
        'Cria instância do controlador do formulário
        Dim clfNovo As New clrAcertoDataValidade(Me)
        'Associação da propriedade mskcdMaterial
        clfNovo.mskcdMaterial = mskcdMaterial
        'Associação da propriedade mskNovoLote
        clfNovo.mskNovoLote = mskNovoLote
        'Associação da propriedade mskLote
        clfNovo.mskLote = mskLote
        'Associação da propriedade mskdtValidade
        clfNovo.mskdtValidade = mskdtValidade
        'Associação da propriedade mskDataFabricacaoNova
        clfNovo.mskDataFabricacaoNova = mskDataFabricacaoNova
        'Associação da propriedade sbbButtonBar
        clfNovo.sbbButtonBar = sbbButtonBar
        'Associação da propriedade mskData
        clfNovo.mskData = mskData
        'Associação da propriedade mskDataFabricacao
        clfNovo.mskDataFabricacao = mskDataFabricacao
        'Associação da propriedade ocxButtonInfo
        clfNovo.ocxButtonInfo = ocxButtonInfo
        
        'Retorna instância criada
        CriaAssociaControlador = clfNovo
        '--> Fim do bloco de associação das propriedades do controlador
    End Function

    ''' <summary>
    ''' Every handler below only forwards to the controller, so the first event to arrive is what
    ''' creates it through Controlador.
    ''' </summary>
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskdtValidade_Leave() Handles mskdtValidade.Leave
        Controlador.mskdtValidade_Leave()
    End Sub

    ''' <summary>
    ''' mskLote, mskNovoLote, mskdtValidade and mskDataFabricacaoNova all start disabled, so their
    ''' events only fire once they are enabled; only mskcdMaterial starts enabled.
    ''' </summary>
    Private Sub mskLote_ButtonClick() Handles mskLote.ButtonClick
        Controlador.mskLote_ButtonClick()
    End Sub

    Private Sub mskLote_Leave() Handles mskLote.Leave
        Controlador.mskLote_Leave()
    End Sub

    Private Sub mskNovoLote_Leave() Handles mskNovoLote.Leave
        Controlador.mskNovoLote_Leave()
    End Sub

    Private Sub ocxButtonInfo_Click() Handles ocxButtonInfo.Click
        Controlador.ocxButtonInfo_Click()
    End Sub

    ''' <summary>
    ''' The Grava button is disabled in the designer, so this only fires after something re-enables
    ''' it.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        ' The form is centred before the controller's load logic runs.
        sbbButtonBar.CenterForm()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskDataFabricacaoNova_Leave() Handles mskDataFabricacaoNova.Leave
        Controlador.mskDataFabricacaoNova_Leave()
    End Sub
#End Region

#Region " VB6 Inheritance "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

End Class
