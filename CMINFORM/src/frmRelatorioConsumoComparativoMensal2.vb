' Hosts a monthly comparative consumption report screen whose event handlers hold no logic and
' only forward each control event to a controller object. The controller is made on first use of
' the Controlador property, gets the form and references to its input fields, check boxes and
' button bar, and is then kept for the life of the form. Every later event reaches that same
' instance, so any state it keeps carries from one event to the next.
Imports SULibrary
Imports SUControls
Imports CM.Comum

Partial Friend Class frmRelatorioConsumoComparativoMensal2
    Implements ISUFormControlado(Of clrRelatorioConsumoComparativoMensal2)

    ''' <summary>
    ''' Built through InitializeComponents, which also makes the Frame3D array; the constructor the
    ''' compiler makes for a designer form would call InitializeComponent alone.
    ''' </summary>
    Public Sub New()
        InitializeComponents()
    End Sub

    ' Variável interna para o Controlador
    Private glfControlador As clrRelatorioConsumoComparativoMensal2

    ' Propriedade para o Controlador
    Public ReadOnly Property Controlador() As clrRelatorioConsumoComparativoMensal2 Implements ISUFormControlado(Of clrRelatorioConsumoComparativoMensal2).Controlador
        Get
            ' Lazy creation: whichever event fires first, normally Load, builds the controller,
            ' and every later event reuses it.
            If (IsNothing(glfControlador)) Then
                glfControlador = Me.CriaAssociaControlador
            End If
            ' Assigning to the property name sets the value that Get returns.
            Controlador = glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each direct call returns a new controller, and only the Controlador property caches one.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioConsumoComparativoMensal2 Implements ISUFormControlado(Of clrRelatorioConsumoComparativoMensal2).CriaAssociaControlador
        ' The object initializer sets these control references after the constructor has run, so
        ' the controller's constructor cannot yet see them.
        Return New clrRelatorioConsumoComparativoMensal2(Me) With
            {
                .chkBaixaInserviveis = chkBaixaInserviveis,
                .sbbButtonBar = sbbButtonBar,
                .mskcdAlmoxarifado = mskcdAlmoxarifado,
                .mskUnidadeGestora = mskUnidadeGestora,
                .mskcdClasseReduzido = mskcdClasseReduzido,
                .mskcdMaterial = mskcdMaterial,
                .mskdtInicial = mskdtInicial,
                .mskdtFinal = mskdtFinal,
                .chkAcertoSaida = chkAcertoSaida,
                .chkAplicacaoImediata = chkAplicacaoImediata,
                .chkDevNota = chkDevNota,
                .chkRequisicao = chkRequisicao,
                .chkTransferenciaSaida = chkTransferenciaSaida
            }
    End Function

#Region " Declarações de Eventos e Métodos chamam o Controlador "

#Region "  Relatório  "

    ''' <summary>
    ''' Lookup-button clicks on the code fields go straight to the controller.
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

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    ''' <summary>
    ''' Leaving the unit field hands its validation to the controller.
    ''' </summary>
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' Print and clear requests from the button bar are also handled entirely by the controller.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Load is usually the first event, so this call normally creates the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

#End Region

#Region "  Outros  "

    ''' <summary>
    ''' Leave events on the remaining code fields are forwarded the same way.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    ''' <summary>
    ''' The two date fields' Leave events go to separate controller methods.
    ''' </summary>
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

#End Region

#End Region

End Class
