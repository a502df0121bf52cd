''' <summary>
''' Form whose event handlers each pass straight to a clrRelFornecedorMaterial controller, so the
''' form holds no logic of its own. The controller is created on first access to Controlador. It
''' receives references to the form's checkboxes, masked code fields, option buttons, labels and
''' button bar, so it can read and change them directly. Because each handler goes through
''' Controlador, whichever event fires first creates the controller, and later events reuse that
''' same instance.
''' </summary>
Friend Class frmRelFornecedorMaterial
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelFornecedorMaterial)

    ''' <summary>
    ''' Backing field for Controlador; it stays Nothing until the first read or an explicit
    ''' assignment.
    ''' </summary>
    Private glfControlador As clrRelFornecedorMaterial
    Public Property Controlador As clrRelFornecedorMaterial Implements SULibrary.ISUFormControlado(Of clrRelFornecedorMaterial).Controlador
        Get
            ' Lazy creation means handlers need no separate setup step before calling into the
            ' controller.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
        Set(ByVal Valor As clrRelFornecedorMaterial)
            ' Assigning Nothing here makes the next read build a fresh controller through
            ' CriaAssociaControlador.
            glfControlador = Valor
        End Set
    End Property
    ''' <summary>
    ''' Any control left out of this initializer would be Nothing inside the controller. Calling
    ''' this directly returns a new controller without storing it in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelFornecedorMaterial Implements SULibrary.ISUFormControlado(Of clrRelFornecedorMaterial).CriaAssociaControlador
        Return New clrRelFornecedorMaterial(Me) With {.chkTipoProduto0 = Me.chkTipoProduto0, _
                                                      .chkTipoProduto1 = Me.chkTipoProduto1, _
                                                      .chkTipoProduto2 = Me.chkTipoProduto2, _
                                                      .mskcdClasseReduzido = Me.mskcdClasseReduzido, _
                                                      .mskcdProduto = Me.mskcdProduto, _
                                                      .sbbButtonBar = Me.sbbButtonBar, _
                                                      .optMaterialNumerico = Me.optMaterialNumerico, _
                                                      .lbldsClassificacao = Me.lbldsClassificacao, _
                                                      .lbldaProduto = Me.lbldaProduto, _
                                                      .optMaterialAlfabetico = Me.optMaterialAlfabetico _
                                                     }
    End Function

#Region " INSTANCIA FORMULÁRIO NO SISTEMA "

    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0_Click()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1_Click()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2_Click()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    ''' <summary>
    ''' The button bar raises its own Imprime and Limpa events instead of clicks, and these are
    ''' forwarded the same way.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

#End Region

End Class
