' Hosts a form whose behaviour lives in a controller object of type clrCotasConsumo, reached
' through a lazily created, cached instance. On creation the controller receives the form itself
' plus references to its controls, so it reads and writes those same control instances. Every
' event handler here forwards straight to the controller's matching method. Form_Load also adjusts
' layout after the controller's load runs. InitializeComponents raises ObjectIsInitializing around
' the designer's InitializeComponent call.
Partial Class frmCotasConsumo
    Implements SULibrary.ISUFormControlado(Of clrCotasConsumo)

    ''' <summary>
    ''' Cached controller; stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrCotasConsumo

    Public ReadOnly Property Controlador() As clrCotasConsumo Implements SULibrary.ISUFormControlado(Of clrCotasConsumo).Controlador
        Get
            ' The first read builds and stores the controller, and later reads return that stored
            ' instance, so all forwarded events share one controller and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrCotasConsumo Implements SULibrary.ISUFormControlado(Of clrCotasConsumo).CriaAssociaControlador
        ' The form goes to the constructor, then the initializer copies each control reference
        ' into the controller's member of the same name; a control not listed here is not set on
        ' the controller by this method.
        Return New clrCotasConsumo(Me) With {.txtcdLocalizacao = Me.txtcdLocalizacao, .txtdsLocalizacao = Me.txtdsLocalizacao, .mskcdProduto = Me.mskcdProduto, .picPaginaPrincipal = Me.picPaginaPrincipal, .lblControleClasse = Me.lblControleClasse, .TxtCdClassificacao = Me.TxtCdClassificacao, .lblControleMaterial = Me.lblControleMaterial, .sbbButtonBar = Me.sbbButtonBar, .mskAno = Me.mskAno, .cboMes = Me.cboMes, .chkTodosMeses = Me.chkTodosMeses, .lblCodigoReduzido2 = Me.lblCodigoReduzido2, .chkSoHistorico = Me.chkSoHistorico, .chkSoMes = Me.chkSoMes, .lblReduzido = Me.lblReduzido, .lblCodigoReduzido = Me.lblCodigoReduzido, .lblMensagem = Me.lblMensagem, .txtDaProduto = Me.txtDaProduto, .txtQuantidade = Me.txtQuantidade, .TxtDsClassificacao = Me.TxtDsClassificacao, .txtValor = Me.txtValor, .trgResumo = Me.trgResumo, .Label1 = Me.Label1, .picPagina1 = Me.picPagina1, .picPagina2 = Me.picPagina2, .picPagina3 = Me.picPagina3, .picPagina4 = Me.picPagina4, .lblTipoAcesso = Me.lblTipoAcesso, .tgrHistorico = Me.tgrHistorico, .lblReduzido2 = Me.lblReduzido2, .chkTodosMaterial = Me.chkTodosMaterial, .chkTodosClassificacao = Me.chkTodosClassificacao}
    End Function

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Me.Controlador.mskcdProduto_ButtonClick()
    End Sub

    ''' <summary>
    ''' PreviousTab is not passed on; the controller method takes no arguments.
    ''' </summary>
    Private Sub picPaginaPrincipal_Click(ByRef PreviousTab As Short) Handles picPaginaPrincipal.Click
        Me.Controlador.picPaginaPrincipal_Click()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub TxtCdClassificacao_ButtonClick() Handles TxtCdClassificacao.ButtonClick
        Me.Controlador.TxtCdClassificacao_ButtonClick()
    End Sub

    Private Sub txtcdLocalizacao_ButtonClick() Handles txtcdLocalizacao.ButtonClick
        Me.Controlador.txtcdLocalizacao_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub Form_Load()
        ' The controller's load runs first, so the Left, Top and BorderStyle values set below
        ' replace whatever it set for those properties.
        Me.Controlador.Form_Load()

        ' The global flag selects one of two fixed layouts; for example, with the flag set the
        ' month combo sits at Left 2640 instead of 1200, and the label and all-months checkbox
        ' move right with it.
        If [AS].Comum.modXLIB.glbInControlaOrgaoAno Then
            Label1.Left = 2100
            cboMes.Left = 2640
            chkTodosMeses.Left = 5160
        Else
            Label1.Left = 665
            cboMes.Left = 1200
            chkTodosMeses.Left = 3450
        End If

        ' The main page panel gets the same position whichever branch ran.
        picPaginaPrincipal.Left = 96
        picPaginaPrincipal.Top = 2060

        ' All four page panels are drawn without a border.
        picPagina1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        picPagina2.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        picPagina3.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        picPagina4.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
    End Sub

    Private Sub Form_Paint()
        Me.Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Cancel is ByRef and forwarded as a variable, so the unload's caller sees any value the
        ' controller writes through a ByRef parameter.
        Me.Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskAno_Leave() Handles mskAno.Leave
        Me.Controlador.mskAno_Leave()
    End Sub

    Private Sub mskcdProduto_Change() Handles mskcdProduto.Change
        Me.Controlador.mskcdProduto_Change()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Me.Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub trgResumo_RowDelete(ByVal Row As Integer) Handles trgResumo.RowDelete
        ' The deleted row index is passed on unchanged.
        Me.Controlador.trgResumo_RowDelete(Row)
    End Sub

    Private Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles TxtCdClassificacao.KeyDown
        Me.Controlador.txtcdClassificacao_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short) Handles TxtCdClassificacao.KeyPress
        ' KeyAscii is forwarded by reference in the same way, so a change made by the controller
        ' through a ByRef parameter reaches the key event's caller.
        Me.Controlador.txtcdClassificacao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtcdClassificacao_Leave() Handles TxtCdClassificacao.Leave
        Me.Controlador.txtcdClassificacao_Leave()
    End Sub

    Private Sub TxTcdLocalizacao_KeyPress(ByRef KeyAscii As Short) Handles txtcdLocalizacao.KeyPress
        Me.Controlador.TxTcdLocalizacao_KeyPress(KeyAscii)
    End Sub

    Private Sub TxTcdLocalizacao_Leave() Handles txtcdLocalizacao.Leave
        Me.Controlador.TxTcdLocalizacao_Leave()
    End Sub

    Private Sub TxtDsLocalizacao_Leave() Handles txtdsLocalizacao.Leave
        Me.Controlador.TxtDsLocalizacao_Leave()
    End Sub

    Private Sub txtQuantidade_Leave() Handles txtQuantidade.Leave
        Me.Controlador.txtQuantidade_Leave()
    End Sub

    Private Sub txtValor_Leave() Handles txtValor.Leave
        Me.Controlador.txtValor_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        ObjectIsInitializing = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ObjectIsInitializing = False
    End Sub
End Class
