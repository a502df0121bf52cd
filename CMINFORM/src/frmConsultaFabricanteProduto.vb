' Runs a lookup screen by handing all of its behaviour to a controller object. The Controlador
' property builds that controller on first use through CriaAssociaControlador and keeps it in
' glfControlador. Each event handler calls the controller method of the same name, so the first
' event that fires also creates the controller. The controls must already exist before that first
' access, because the controller receives them only at creation.
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VBRUN

Friend Partial Class frmConsultaFabricanteProduto
    Implements SULibrary.ISUFormControlado(Of clrConsultaFabricanteProduto)

    ''' <summary>
    ''' Stays Nothing until the Controlador getter runs for the first time, and is then reused for
    ''' the life of the form.
    ''' </summary>
    Private glfControlador As clrConsultaFabricanteProduto
    ' Objeto controlador do formulário.

    Public Shadows ReadOnly Property Controlador() As clrConsultaFabricanteProduto Implements SULibrary.ISUFormControlado(Of clrConsultaFabricanteProduto).Controlador
        Get
            ' Verifica se o controlador já foi criado.
            If (glfControlador Is Nothing) Then
                ' Não: cria e associa o objeto controlador ao formulário.
                glfControlador = CriaAssociaControlador()
            End If
            ' Retorna o objeto controlador.
            Return (glfControlador)
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new controller, but only the Controlador getter stores one, so a direct
    ''' call gives an instance that the event handlers never use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaFabricanteProduto Implements SULibrary.ISUFormControlado(Of clrConsultaFabricanteProduto).CriaAssociaControlador
        ' Cria o controlador associado ao formulário.
        Dim lclControlador As New clrConsultaFabricanteProduto(Me)
        ' Associa os objetos visíveis ao controlador.
        lclControlador.mskcdFabricante = mskcdFabricante
        ' Any control the controller needs must be assigned here, because the controller gets no
        ' other link to the form's controls.
        lclControlador.mskcdMaterial = mskcdMaterial
        lclControlador.sbbButtonBar = sbbButtonBar
        lclControlador.trgFabricanteProduto = trgFabricanteProduto
        lclControlador.optOrdem0 = optOrdem0
        lclControlador.optOrdem1 = optOrdem1
        lclControlador.optOrdem2 = optOrdem2
        lclControlador.optOrdem3 = optOrdem3
        ' Retorna o controlador associado ao formulátio.
        Return (lclControlador)
    End Function

    Private Sub Form_Load()
        '
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdFabricante_ButtonClick() Handles mskcdFabricante.ButtonClick
        '
        Controlador.mskcdFabricante_ButtonClick()
    End Sub

    Private Sub MskCdFabricante_Leave() Handles mskcdFabricante.Leave
        '
        Controlador.MskCdFabricante_Leave()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        '
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        '
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        '
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        '
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub trgFabricanteProduto_DblClick() Handles trgFabricanteProduto.DblClick
        '
        Controlador.trgFabricanteProduto_DblClick()
    End Sub

    ''' <summary>
    ''' The value argument is taken ByRef and passed to the controller without change.
    ''' </summary>
    Private Sub frmConsultaFabricanteProduto_Unload(ByRef value As Short)
        '
        Controlador.frmConsultaFabricanteProduto_Unload(value)
    End Sub

    ''' <summary>
    ''' Painting is forwarded like every other event, so the controller decides what to redraw.
    ''' </summary>
    Private Sub Form_Paint()
        '
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
