''' <summary>
''' A form that owns no logic of its own and sends each handled control event to a
''' clrConsultaRequisicoes controller, which it builds lazily and then keeps. Every handler reaches
''' the controller through the Controlador property, so whichever event fires first creates the
''' instance and all later events share it and its state. The controller gets the form itself and
''' direct references to its grids, masked fields, tree, checkboxes, button bar and frames, and
''' works on those controls. Event arguments are passed on unchanged, and ByRef ones such as Value,
''' Cancel, KeyCode and mouse coordinates let the controller write results back to the event's
''' source.
''' </summary>
Friend Class frmConsultaRequisicoes
    Implements SULibrary.ISUFormControlado(Of clrConsultaRequisicoes)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one instance that every
    ''' handler uses.
    ''' </summary>
    Private glfControlador As clrConsultaRequisicoes '// Instancia o controlador

    Public ReadOnly Property Controlador() As clrConsultaRequisicoes Implements SULibrary.ISUFormControlado(Of clrConsultaRequisicoes).Controlador

        '// O controlador passa pela lógica de criar a instancia apenas se for necessário

        Get

            ' This check is what keeps a single controller: without it each event would get a
            ' fresh controller and lose whatever state the previous one held.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador() ' cria instancia
            End If

            Return glfControlador '// Retorna a instancia
        End Get
    End Property

    ''' <summary>
    ''' Always returns a new controller and does not store it, so calling this directly instead of
    ''' reading Controlador gives an instance the form's handlers never see.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaRequisicoes Implements SULibrary.ISUFormControlado(Of clrConsultaRequisicoes).CriaAssociaControlador

        '// Este metodo sempre cria o controlador e faz a associação

        Return New clrConsultaRequisicoes(Me) With {
                .trgRequisicoes = trgRequisicoes,
                    .mskcdAlmoxarifado = mskcdAlmoxarifado,
                    .mskUnidadeGestora = mskUnidadeGestora,
                    .trgItensRequisicao = trgItensRequisicao,
                    .trwOrgao = trwOrgao,
                    .mskDtInicio = mskDtInicio,
                    .mskDtFim = mskDtFim,
                    .chkPedidoCompra = chkPedidoCompra,
                    .mskPesquisar = mskPesquisar,
                    .chkSelecionaTudo = chkSelecionaTudo,
                    .chkTipoRequisicao0 = chkTipoRequisicao0,
                    .chkTipoRequisicao1 = chkTipoRequisicao1,
                    .mskAno = mskAno,
                    .sbbButtonBar = sbbButtonBar,
                    .frmMaterial = frmMaterial,
                    .frmSelecao = frmSelecao
        }
    End Function

#Region " Métodos Controlados "

    Private Sub Form_Load() Handles MyBase.Load
        ' Reading Controlador here normally creates the controller, and its load logic runs before
        ' HelpContextID is set below.
        Controlador.Form_Load()
        Me.HelpContextID = 202020001
    End Sub

    Private Sub mskAno_Enter() Handles mskAno.Enter
        Controlador.mskAno_Enter()
    End Sub

    Private Sub mskAno_Leave() Handles mskAno.Leave
        Controlador.mskAno_Leave()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskDtFim_Leave() Handles mskDtFim.Leave
        Controlador.mskDtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskDtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub mskPesquisar_Leave() Handles mskPesquisar.Leave
        Controlador.mskPesquisar_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Value is ByRef, so whatever text the controller assigns flows back to the grid's
    ''' FetchToolTip event.
    ''' </summary>
    Private Sub trgItensRequisicao_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgItensRequisicao.FetchToolTip
        Controlador.trgItensRequisicao_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub trgRequisicoes_Click() Handles trgRequisicoes.Click
        Controlador.trgRequisicoes_Click()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so the controller can set it and the grid receives that result for the
    ''' clicked Row, col and Botao.
    ''' </summary>
    Private Sub trgRequisicoes_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgRequisicoes.ClickOnPoint
        Controlador.trgRequisicoes_ClickOnPoint(Row, col, Botao, Cancel)
    End Sub

    Private Sub trgRequisicoes_DblClick() Handles trgRequisicoes.DblClick
        Controlador.trgRequisicoes_DblClick()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are ByRef, so changes the controller makes to them reach the grid's
    ''' KeyDown event.
    ''' </summary>
    Private Sub trgRequisicoes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgRequisicoes.KeyDown
        Controlador.trgRequisicoes_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub trgRequisicoes_RowChange() Handles trgRequisicoes.RowChange
        Controlador.trgRequisicoes_RowChange()
    End Sub

    Private Sub trwOrgao_Click() Handles trwOrgao.Click
        Controlador.trwOrgao_Click()
    End Sub

    ''' <summary>
    ''' As with the grid's KeyDown, the controller can rewrite KeyCode and Shift before they return
    ''' to the tree.
    ''' </summary>
    Private Sub trwOrgao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trwOrgao.KeyDown
        Controlador.trwOrgao_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' All four arguments are ByRef, so button, shift state and coordinates can be changed by the
    ''' controller.
    ''' </summary>
    Private Sub trwOrgao_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles trwOrgao.MouseDown
        Controlador.trwOrgao_MouseDown(Button, Shift, x, y)
    End Sub

    Private Sub trwOrgao_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles trwOrgao.NodeClick
        Controlador.trwOrgao_NodeClick(Node)
    End Sub


    ''' <summary>
    ''' The print button is delegated the same way as Consulta and Limpa, with no work done on the
    ''' form itself.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

#End Region

End Class
