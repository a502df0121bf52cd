' Displays a material-balance query screen whose behaviour lives entirely in a
' clrConsultaSaldoMaterial controller. The form creates that controller on first use, handing it
' this form and direct references to its controls. Each event handler here only forwards the event
' to the matching controller method. Form_Load is the one handler that also does layout work of
' its own.
Imports VBLibrary.VBRUN
Imports VB = Microsoft.VisualBasic
Imports SULibrary.ComunsDB
Imports SULibrary.ComunsUI
Imports SULibrary.ComunsTXT
Imports SULibrary.ComunsGeral
Imports [AS].Enumeradores
Imports [AS].Comum
Imports [AS].Classes

Partial Friend Class frmConsultaSaldoMaterial
    Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoMaterial)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, so one controller instance is shared by every
    ''' handler for the form's lifetime.
    ''' </summary>
    Private glfControlador As clrConsultaSaldoMaterial
    Public ReadOnly Property Controlador() As clrConsultaSaldoMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoMaterial).Controlador
        Get
            ' Lazy creation means whichever event fires first builds and wires the controller, and
            ' later events reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaSaldoMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoMaterial).CriaAssociaControlador
        ' The initializer assigns the control references after the constructor has run, so the
        ' constructor itself cannot see them. A control the controller needs must be added here as
        ' well, or the controller's field stays unset.
        Return New clrConsultaSaldoMaterial(Me) With {.txtcdClassificacao = txtcdClassificacao,
                                                      .mskcdMaterial = mskcdMaterial,
                                                      .chkinSaldoZero = chkinSaldoZero,
                                                      .trgSaldoMaterial = trgSaldoMaterial,
                                                      .trgSaldoClasse = trgSaldoClasse,
                                                      .picConsulta = picConsulta,
                                                      .picMaterial = picMaterial,
                                                      .picClassificacao = picClassificacao,
                                                      .sbbButtonBar = sbbButtonBar,
                                                      .mskDtConsulta = mskDtConsulta,
                                                      .chkInBloqueio = chkInBloqueio,
                                                      .lbldaMaterial = lbldaMaterial,
                                                      .lbldsClassificacao = lbldsClassificacao,
                                                      .optOrdemMaterial0 = optOrdemMaterial0,
                                                      .optOrdemMaterial1 = optOrdemMaterial1}
    End Function

    ''' <summary>
    ''' PreviousTab is received but not passed on, so the controller does not learn which tab was
    ''' active before.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
        Controlador.picConsulta_Click()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub txtcdClassificacao_ClickButton() Handles txtcdClassificacao.ButtonClick
        Controlador.txtcdClassificacao_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The controller's Form_Load runs first, so the position and border settings below are applied
    ''' last and replace any values it gave these controls.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
        picConsulta.Left = 60
        picConsulta.Top = 1420
        picMaterial.BorderStyle = vbBSNone
        picClassificacao.BorderStyle = vbBSNone
    End Sub

    ''' <summary>
    ''' Leave handlers pass no arguments, so the controller reads values straight from its own
    ''' references to the controls.
    ''' </summary>
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskDtConsulta_Leave() Handles mskDtConsulta.Leave
        Controlador.mskDtConsulta_Leave()
    End Sub

    Private Sub trgSaldoClasse_CellChange() Handles trgSaldoClasse.CellChange
        Controlador.trgSaldoClasse_CellChange()
    End Sub

    Private Sub trgSaldoClasse_Enter() Handles trgSaldoClasse.Enter
        Controlador.trgSaldoClasse_Enter()
    End Sub

    Private Sub trgSaldoMaterial_CellChange() Handles trgSaldoMaterial.CellChange
        Controlador.trgSaldoMaterial_CellChange()
    End Sub

    Private Sub trgSaldoMaterial_DblClick() Handles trgSaldoMaterial.DblClick
        Controlador.trgSaldoMaterial_DblClick()
    End Sub

    Private Sub trgSaldoMaterial_Enter() Handles trgSaldoMaterial.Enter
        Controlador.trgSaldoMaterial_Enter()
    End Sub

    Private Sub txtcdClassificacao_Leave() Handles txtcdClassificacao.Leave
        Controlador.txtcdClassificacao_Leave()
    End Sub

    ''' <summary>
    ''' Fires on every repaint, so Form_Paint in the controller runs repeatedly, not just once.
    ''' </summary>
    Private Sub frmConsultaSaldoMaterial_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        'This call is required by the Windows Form Designer.
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False

    End Sub
End Class
