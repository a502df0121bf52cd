' Forwards this product lookup form's events to a lazily created controller, which receives the
' form and its product-related controls. The Consulta and Limpa button bar events, the product
' field's button click and leave events, and the form's Load event each call the same-named
' controller method.
Partial Friend Class frmConsultaBens
    Implements SULibrary.ISUFormControlado(Of clrConsultaBens)

    Private _controlador As clrConsultaBens
    Public ReadOnly Property Controlador As clrConsultaBens Implements SULibrary.ISUFormControlado(Of clrConsultaBens).Controlador
        Get
            ' Creates the controller on first access only, so every handler shares one instance
            ' and whatever state it keeps between events.
            If _controlador Is Nothing Then _controlador = CriaAssociaControlador()
            Return _controlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaBens Implements SULibrary.ISUFormControlado(Of clrConsultaBens).CriaAssociaControlador
        ' The initializer sets these controls only after the constructor returns, so the
        ' controller's constructor cannot use them.
        Return New clrConsultaBens(Me) With
               {.mskcdProduto = mskcdProduto,
                .sbbButtonBar = sbbButtonBar,
                .lbldsProduto = lbldsProduto,
                .lbldaProduto = lbldaProduto,
                .lbldsClassificacao = lbldsClassificacao,
                .lbldsUnidadeMedida = lbldsUnidadeMedida,
                .chkBloqueio = chkBloqueio}

    End Function

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        ' Whichever handler runs first triggers creation of the controller through Controlador.
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
