' A thin window for the monthly rollover and for copying requesting bodies or cost centres to
' another year, whose logic lives in a clrViradaMensal controller. The controller is created
' lazily on first use and holds this form and its controls. Every control event and the load and
' paint handlers forward to it. TipoFuncao should be set before the form loads, since Form_Load
' reads it back to pick the caption, help context and visible panel.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports CM.Comum

Partial Friend Class frmViradaMensal
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrViradaMensal)

    ''' <summary>
    ''' Backing field for Controlador; stays Nothing until the property is first read.
    ''' </summary>
    Private glfControlador As clrViradaMensal

    Public WriteOnly Property TipoFuncao() As enuTipoFuncao
        Set(ByVal Value As enuTipoFuncao)
            ' Going through Controlador rather than the field makes setting the type create the
            ' controller if needed, so the value lands on the instance that Form_Load later reads.
            Controlador.TipoFuncao = Value
        End Set
    End Property

    Public ReadOnly Property Controlador() As clrViradaMensal Implements ISUFormControlado(Of clrViradaMensal).Controlador
        Get
            ' Lazy creation returns one shared controller for all handlers after the first access.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrViradaMensal Implements ISUFormControlado(Of clrViradaMensal).CriaAssociaControlador
        ' Passes the form itself and the live control instances, so the controller reads and
        ' changes the same controls the user sees.
        Return New clrViradaMensal(Me) With
        {
            .mskcdAlmoxarifado = mskcdAlmoxarifado,
            .mskdtMovimento = mskdtMovimento,
            .sbbButtonBar = sbbButtonBar,
            .mskDtAnoOrigem = mskDtAnoOrigem,
            .mskDtAnoDestino = mskDtAnoDestino,
            .picCopiaOrgaoAno = picCopiaOrgaoAno,
            .picViradaMensal = picViradaMensal
        }
    End Function

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        ' Each case sets a caption and help id and moves one panel to Top 640, Left 60. The
        ' cost-centre copy reuses the picCopiaOrgaoAno panel.
        Select Case Controlador.TipoFuncao
            Case enuTipoFuncao.ViradaMensal
                Me.Caption = "Virada Mensal"
                Me.HelpContextID = 511000000
                picViradaMensal.Top = 640
                picViradaMensal.Left = 60
            Case enuTipoFuncao.CopiaOrgaoAno
                Me.Caption = "Cópia de Órgãos Requisitantes"
                Me.HelpContextID = 514000000
                picCopiaOrgaoAno.Top = 640
                picCopiaOrgaoAno.Left = 60
            Case enuTipoFuncao.CopiaCentroCusto
                Me.Caption = "Cópia de Centro de Custo"
                Me.HelpContextID = 994000004
                picCopiaOrgaoAno.Top = 640
                picCopiaOrgaoAno.Left = 60
        End Select

        ' Runs after the form-level layout, so the controller's load logic sees the panel already
        ' placed.
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskdtMovimento_Enter() Handles mskdtMovimento.Enter
        Controlador.mskdtMovimento_Enter()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub

    ''' <summary>
    ''' sender and e are ignored here, as in the other Leave handlers.
    ''' </summary>
    Private Sub mskDtAnoOrigem_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskDtAnoOrigem.Leave
        Controlador.mskDtAnoOrigem_Leave()
    End Sub

    Private Sub mskDtAnoDestino_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskDtAnoDestino.Leave
        Controlador.mskDtAnoDestino_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
