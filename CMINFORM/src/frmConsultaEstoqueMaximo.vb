' A form for a maximum-stock query that keeps no logic of its own and hands all behaviour to a
' controller object. The controller is created on first use of Controlador and then cached.
' CriaAssociaControlador gives the controller references to the form's own controls, so the form
' and the controller work on the same control instances. Each event handler forwards to the
' controller method of the same name.
Partial Friend Class frmConsultaEstoqueMaximo
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrConsultaEstoqueMaximo)

    ''' <summary>
    ''' Cache for the controller; it stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As Torravo.CM.clrConsultaEstoqueMaximo

    Public ReadOnly Property Controlador() As Torravo.CM.clrConsultaEstoqueMaximo Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrConsultaEstoqueMaximo).Controlador
        Get
            ' The first read creates the controller and stores it; later reads return that same
            ' instance, so every handler shares one controller and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As Torravo.CM.clrConsultaEstoqueMaximo Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrConsultaEstoqueMaximo).CriaAssociaControlador
        ' The form is passed to the constructor first, and the controls are assigned afterwards
        ' through the object initializer, so the constructor cannot yet see these control
        ' references.
        Return New clrConsultaEstoqueMaximo(Me) With {
        .mskcdAlmoxarifado = mskcdAlmoxarifado,
        .mskcdProduto = mskcdProduto,
        .chkAquisicao = chkAquisicao,
        .trgEstoqueMaximo = trgEstoqueMaximo,
        .mskUnidadeGestora = mskUnidadeGestora,
        .sbbButtonBar = sbbButtonBar,
        .chkBloqueado = chkBloqueado,
        .fraPontoControle = fraPontoControle,
        .fraAquisicao = fraAquisicao,
        .lbldsAlmoxarifado = lbldsAlmoxarifado,
        .lbldsProduto = lbldsProduto,
        .optPontoControle0 = optPontoControle0,
        .optPontoControle1 = optPontoControle1,
        .optPontoControle2 = optPontoControle2,
        .optPontoControle3 = optPontoControle3,
        .optPontoControle4 = optPontoControle4
        }
    End Function

    ''' <summary>
    ''' The event handlers below each do nothing but call the matching controller method.
    ''' </summary>
    Private Sub chkAquisicao_Leave() Handles chkAquisicao.Leave
        Controlador.chkAquisicao_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ClickButton() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub trgEstoqueMaximo_DblClick() Handles trgEstoqueMaximo.DblClick
        Controlador.trgEstoqueMaximo_DblClick()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()

        ' Required for Windows Form Designer support
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False

    End Sub

End Class
