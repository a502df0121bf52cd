Imports System
Imports SULibrary
Imports SUControls

Partial Friend Class frmConsultaBalanceteDB
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrConsultaBalanceteDB)

#Region "***** Código do Controlador *****"

    'OBSERVAÇÃO: o código comentado abaixo não pode ser modificado utilizando o Editor de Código
    Private _controlador As clrConsultaBalanceteDB
    ''' <summary>
    ''' Every handler reaches the controller through this property, so one controller serves the
    ''' form for its whole life; it is created on first use and kept in _controlador.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrConsultaBalanceteDB Implements ISUFormControlado(Of clrConsultaBalanceteDB).Controlador
        Get
            If _controlador Is Nothing Then
                _controlador = CriaAssociaControlador()
            End If
            Return _controlador
        End Get
    End Property

    'OBSERVAÇÃO: o código a seguir é requerido pelo Designer de Windows Forms
    'Não é recomendado modificá-lo usando o editor de códigos
    Public Function CriaAssociaControlador() As clrConsultaBalanceteDB Implements ISUFormControlado(Of clrConsultaBalanceteDB).CriaAssociaControlador
        ' The controller only sees the controls assigned below. A control the controller must read
        ' or change needs its own assignment here.
        With New clrConsultaBalanceteDB(Me)
            .trgDocumentos = trgDocumentos
            .cboTipo = cboTipo
            .mskcdAlmoxarifado = mskcdAlmoxarifado
            .mskcdClasseReduzido = mskcdClasseReduzido
            .mskcdMaterial = mskcdMaterial
            .sbbButtonBar = sbbButtonBar
            .lbldsAlmoxarifado = lbldsAlmoxarifado
            .lbldsClassificacao = lbldsClassificacao
            .lbldaMaterial = lbldaMaterial
            .picSeleciona = picSeleciona
            .picunChecked = picunChecked
            .picChecked = picChecked
            .picIconeAssociado = picIconeAssociado
            ' Self returns the new instance from inside the With block, and that instance is what
            ' gets cached in _controlador.
            Return .Self
        End With
    End Function

#End Region

#Region "***** Rotinas Internas do Form (Aparência) *****"

    '---------------------------------------------------------------------------------------
    ' Rotina       : Form_Load
    ' Data       : 23/06/2005
    ' Objetivo : Centraliza o form na tela
    ' Parâmetros : NA
    '---------------------------------------------------------------------------------------
    Private Sub Form_Load() Handles Me.Load

        ' Exibe o Icone do Form Principal
        Me.Icon = My.Forms.mdiPrincipal.Icon

        'Centraliza parâmetros na tela
        supCentralizaForm(Me)

        ' This is usually the first access to Controlador, so the controller is built here. Load
        ' runs after InitializeComponent, so every control handed over is already created. The
        ' icon and centering are set before the controller's own Load work runs.
        Controlador.Form_Load()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : mskcdAlmoxarifado_ButtonClick
    ' Assunto      : Lista de Almoxarifados
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick

        Controlador.mskcdAlmoxarifado_ButtonClick()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : mskcdAlmoxarifado_Leave
    ' Assunto      : Validadr mask Almoxarifado
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave

        ' This handler runs when focus leaves the field, so the warehouse code is checked then and
        ' not on each keystroke.
        Controlador.mskcdAlmoxarifado_Leave()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : mskcdClasseReduzido_ButtonClick
    ' Assunto      : Lista de Classificações reduzidas
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick

        Controlador.mskcdClasseReduzido_ButtonClick()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : mskcdClasseReduzido_Leave
    ' Assunto      : Valida mask de classificação reduzida
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave

        Controlador.mskcdClasseReduzido_Leave()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : mskcdMaterial_ButtonClick
    ' Assunto      : Lista de Materiais
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick

        Controlador.mskcdMaterial_ButtonClick()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : mskcdMaterial_Leave
    ' Assunto      : Valida mask de materiais
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave

        Controlador.mskcdMaterial_Leave()

    End Sub


    '---------------------------------------------------------------------------------------
    ' Rotina       : picSeleciona_Click
    ' Assunto      : Clique na seleção do picture
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub picSeleciona_Click() Handles picSeleciona.Click

        Controlador.picSeleciona_Click()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : picSeleciona_Leave
    ' Assunto      : Retira o foco do picture
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub picSeleciona_Leave() Handles picSeleciona.Leave

        Controlador.picSeleciona_Leave()

    End Sub

#End Region

#Region "***** Barra de Botões (Aparência) *****"

    '---------------------------------------------------------------------------------------
    ' Rotina       : sbbButtonBar_Consulta
    ' Assunto      : Clique no Botão Consulta
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta

        Controlador.sbbButtonBar_Consulta()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : sbbButtonBar_Exclui
    ' Assunto      : Clique no Botão Excluir
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        ' The Exclui button starts disabled in the designer, so this event only arrives after
        ' something enables it.
        Controlador.sbbButtonBar_Exclui()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : sbbButtonBar_Limpa
    ' Assunto      : Clique no Botão Limpar
    ' Data       : 14/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Controlador.sbbButtonBar_Limpa()

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : sbbButtonBar_OutrosEventos
    ' Assunto      : Clique nos eventos nao padrão
    ' Data       : 14/02/2006
    ' Parâmetros : parEvento As String (evento solicitado)
    '---------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        ' The handle is copied again on every call rather than once at load, because a Windows
        ' Forms handle can be recreated during the form's life.
        Controlador.glbHWnd = Me.hWnd
        ' parEvento names the button that was pressed. The controller decides what to do from that
        ' text alone.
        Controlador.sbbButtonBar_OutrosEventos(parEvento)

    End Sub

#End Region

#Region "***** Grid (Aparência) *****"

    Private Sub trgDocumentos_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgDocumentos.ClickOnPoint

        ' Cancel is passed ByRef, so a value the controller sets is seen by the grid when this
        ' handler returns.
        Controlador.trgDocumentos_ClickOnPoint(Row, col, Botao, Cancel)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Rotina       : trgDocumentos_DblClick
    ' Assunto      : Duplo clique na grid
    ' Data       : 13/02/2006
    ' Parâmetros : Nenhum
    '---------------------------------------------------------------------------------------
    Private Sub trgDocumentos_DblClick() Handles trgDocumentos.DblClick

        Controlador.trgDocumentos_DblClick()

    End Sub

    Private Sub trgDocumentos_FetchPicture(ByVal Row As Integer, ByVal col As Short, ByRef wPicture As System.Drawing.Image) Handles trgDocumentos.FetchPicture

        ' wPicture is ByRef. The controller supplies the image for the cell at Row and col, and if
        ' it does not assign one, the grid keeps whatever value was passed in.
        Controlador.trgDocumentos_FetchPicture(Row, col, wPicture)

    End Sub

    Private Sub trgDocumentos_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgDocumentos.FetchToolTip

        ' Value is ByRef and comes back to the grid as the tooltip text. ColumnText is the cell's
        ' displayed text, given to the controller as input only.
        Controlador.trgDocumentos_FetchToolTip(Row, col, ColumnText, Value)

    End Sub

#End Region

End Class
