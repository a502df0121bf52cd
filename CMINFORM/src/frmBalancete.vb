' A balance-report form that holds the parameter controls and hands almost all of its behavior to
' a clrBalancete controller. The controller is built on first use and gets references to the
' form's own controls, so every event handler works through one shared instance. Before the
' controller runs its load step, the form adjusts its layout according to the text of txtTipo.
' After the controller paints, the form applies the controller's panOrdemTop. One button-bar event
' opens a form of stored balances.
Imports SULibrary
Imports System.Windows.Forms

Partial Friend Class frmBalancete
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrBalancete)

    Private _controlador As clrBalancete

    Public Function CriaAssociaControlador() As clrBalancete Implements ISUFormControlado(Of clrBalancete).CriaAssociaControlador
        ' Each control is passed by reference into the new controller through the object
        ' initializer, so the controller reads and changes the same controls the user sees; a
        ' control the controller needs must be added here.
        Return New clrBalancete(Me) With {.mskDataReferencia = mskDataReferencia, .mskAnoReferencia = mskAnoReferencia, _
            .mskcdAlmoxarifado = mskcdAlmoxarifado, .mskcdClasseReduzido = mskcdClasseReduzido, .mskcdMaterial = mskcdMaterial, _
            .optAlmoxarifadoNumerico = optAlmoxarifadoNumerico, .optAlmoxarifadoAlfabetico = optAlmoxarifadoAlfabetico, _
            .optMaterialAlfabetico = optMaterialAlfabetico, .optMaterialNumerico = optMaterialNumerico, _
            .optListaTotal = optListaTotal, .optListaMaterial = optListaMaterial, .optSintetico = optSintetico, _
            .optAnalitico = optAnalitico, .chkexibir_total_08_casas_decimais = chkexibir_total_08_casas_decimais, _
            .chkClassificacao = chkClassificacao, .chkListarTodosNiveis = chkListarTodosNiveis, _
            .mskCdUnidadeGestora = mskCdUnidadeGestora, .sbbButtonBar = sbbButtonBar, .mskdtMovimento = mskdtMovimento, _
            .txtTipo = txtTipo, .locdtInicio = locdtInicio, .locdtFim = locdtFim, .chkListarMatSemSaldo = chkListarMatSemSaldo, _
            .lbldsAlmoxarifado = lbldsAlmoxarifado, .lbldsClassificacao = lbldsClassificacao, .lbldaMaterial = lbldaMaterial, _
            .chkListarValores = chkListarValores, .chkAlmoxarifado = chkAlmoxarifado, .panOrdem = panOrdem, _
            .optDescricaoMaterial0 = optDescricaoMaterial0, .optDescricaoMaterial1 = optDescricaoMaterial1}
    End Function

    Public ReadOnly Property Controlador() As clrBalancete Implements ISUFormControlado(Of clrBalancete).Controlador
        Get
            ' The first handler that touches Controlador builds the controller, and later calls
            ' reuse that instance, so state kept in the controller lasts between events.
            If _controlador Is Nothing Then _controlador = CriaAssociaControlador()
            Return _controlador
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Like the handlers below, this only forwards the event to the controller method of the same
    ''' name; the behavior lives in the controller.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskCdUnidadeGestora_ButtonClick() Handles mskCdUnidadeGestora.ButtonClick
        Controlador.mskCdUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskCdUnidadeGestora_Leave() Handles mskCdUnidadeGestora.Leave
        Controlador.mskCdUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' For "ANUAL", the year field is moved and Frame1 shrinks to 615. For "PERIODO", the start and
    ''' end pickers sit side by side at top 640, the start at left 1930 and the end at 3640. Any
    ''' other text, such as "MENSAL", keeps the designer layout.
    ''' </summary>
    Private Sub Form_Load()
        Select Case txtTipo.Text
            Case "ANUAL"
                mskAnoReferencia.Left = 630
                mskAnoReferencia.Top = 620
                chkListarTodosNiveis.Top = 240
                Frame1.Height = 615
            Case "PERIODO"
                locdtInicio.Left = 1930
                locdtInicio.Top = 640
                locdtFim.Left = 3640
                locdtFim.Top = 640
                chkListarValores.Top = 240
                chkListarValores.Left = 2640
                chkListarTodosNiveis.Top = 240
                Frame1.Height = 615
        End Select
        ' Runs after the layout changes, so the controller sees the controls in their final
        ' positions.
        Controlador.Form_Load()

    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
        ' A panOrdemTop of zero or less leaves panOrdem in place, while a positive value such as
        ' 500 moves its top to 500. This runs after the controller's Form_Paint, so a value set
        ' there takes effect on the same paint.
        If Controlador.panOrdemTop > 0 Then panOrdem.Top = Controlador.panOrdemTop
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Cancel is passed by reference, so the controller can set it to stop the unload.
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub locdtFim_Leave() Handles locdtFim.Leave
        Controlador.locdtFim_Leave()
    End Sub

    Private Sub locdtInicio_Leave() Handles locdtInicio.Leave
        Controlador.locdtInicio_Leave()
    End Sub

    Private Sub mskAnoReferencia_Leave() Handles mskAnoReferencia.Leave
        Controlador.mskAnoReferencia_Leave()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskDataReferencia_Leave() Handles mskDataReferencia.Leave
        Controlador.mskDataReferencia_Leave()
    End Sub

    Private Sub mskdtMovimento_Enter() Handles mskdtMovimento.Enter
        Controlador.mskdtMovimento_Enter()
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(parEvento As String) Handles sbbButtonBar.OutrosEventos
        ' Only the exact text "Balancetes Armazenados" is acted on; every other button-bar event
        ' is ignored here.
        If parEvento = "Balancetes Armazenados" Then My.Forms.frmConsultaBalanceteDB.Show(0, Nothing)
    End Sub

    Private Sub txtTipo_Change() Handles txtTipo.Change
        ' "MENSAL" and "ANUAL" each pick their own help context, and any other text, including
        ' empty or "PERIODO", falls to the third value.
        If txtTipo.Text = "MENSAL" Then
            HelpContextID = 404050000
        ElseIf txtTipo.Text = "ANUAL" Then
            HelpContextID = 404090000
        Else
            HelpContextID = 404100000
        End If
        ' The help context is already set when the controller reacts to the change.
        Controlador.txtTipo_Change()
    End Sub
End Class
