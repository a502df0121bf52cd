' Windows form that gathers the signatures and date for a report footer, while a lazily created
' clrRelatorioCompRodape controller does the work. The form passes the controller references to
' its fields, panels and OK button, then forwards its events to the controller's methods of the
' same name. Form_Load picks the layout before the controller's own load logic runs.
Partial Friend Class frmRelatorioCompRodape
    Implements SULibrary.ISUFormControlado(Of clrRelatorioCompRodape)

    Private glfControlador As clrRelatorioCompRodape
    Public ReadOnly Property Controlador As clrRelatorioCompRodape Implements SULibrary.ISUFormControlado(Of clrRelatorioCompRodape).Controlador
        Get
            ' Created on first access and then cached, so every handler shares one controller
            ' instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelatorioCompRodape Implements SULibrary.ISUFormControlado(Of clrRelatorioCompRodape).CriaAssociaControlador
        ' The controller receives the form and its controls directly, so it reads and changes them
        ' itself.
        Return New clrRelatorioCompRodape(Me) With _
        { _
           .cmdOk = Me.cmdOk, _
           .mskElaNome20 = Me.mskElaNome20, _
           .mskElaMatricula20 = Me.mskElaMatricula20, _
           .mskConfNome20 = Me.mskConfNome20, _
           .mskConfMatricula20 = Me.mskConfMatricula20, _
           .mskVistoNome20 = Me.mskVistoNome20, _
           .mskVistoMatricula20 = Me.mskVistoMatricula20, _
           .mskData = Me.mskData, _
           .mskElaNome21 = Me.mskElaNome21, _
           .mskElaCargo21 = Me.mskElaCargo21, _
           .mskElaMatricula21 = Me.mskElaMatricula21, _
           .mskConfNome21 = Me.mskConfNome21, _
           .mskConfCargo21 = Me.mskConfCargo21, _
           .mskConfMatricula21 = Me.mskConfMatricula21, _
           .mskVistoNome21 = Me.mskVistoNome21, _
           .mskVistoCargo21 = Me.mskVistoCargo21, _
           .mskVistoMatricula21 = Me.mskVistoMatricula21, _
           .PanModelo20 = Me.PanModelo20, _
           .PanModelo21 = Me.PanModelo21, _
           .fraData = Me.fraData _
        }
    End Function

    Private Sub cmdOk_Click() Handles cmdOk.Click
        Me.Controlador.cmdOk_Click()
    End Sub

    Private Sub Form_KeyPress(ByRef KeyAscii As Short)
        Me.Controlador.Form_KeyPress(KeyAscii)
    End Sub

    Private Sub Form_Load()
        ' Any value other than exactly "Modelo20" selects the Modelo 21 layout, which enables and
        ' repositions that panel and shifts the date frame and OK button.
        If Global.CM.Comum.modCMLIB.glbTipoModeloTCERJ <> "Modelo20" Then
            Me.PanModelo20.Enabled = False
            Me.Height = 7995
            Me.Caption = "Dados para Composição do Rodapé do Relatório - Modelo 21 TCE/RJ"
            Me.HelpContextID = 414010000
            Me.PanModelo21.Enabled = True
            Me.PanModelo21.Top = 210
            Me.PanModelo21.Left = 150
            Me.fraData.Top = 6000
            Me.cmdOk.Top = 6960
        End If

        ' Called only after the layout has been chosen, so the controller sees the final panel
        ' states.
        Me.Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Me.Controlador.Form_Paint()
    End Sub

    Private Sub mskData_Leave() Handles mskData.Leave
        Me.Controlador.mskData_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
