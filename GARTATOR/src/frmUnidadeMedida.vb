' Runs a data-entry form that passes nearly all of its work to a clrUnidadeMedida controller.
' Controlador builds that controller on first use through CriaAssociaControlador, which gives it
' this form and references to the mask boxes, text boxes, label, combo box and button bar, and
' Controlador then caches it. Each control handler, and also Form_Load, Form_Unload and
' Form_Paint, forwards to the controller method of the same name; Cancel is passed by reference.
' Before handing off, Form_Load sets HelpContextID according to the current system, leaving it
' unchanged for systems not listed. When the UF is MG, it also moves mskSGUnidadeMedidaTCE to Top
' 1810.
Partial Friend Class frmUnidadeMedida
    Implements SULibrary.ISUFormControlado(Of clrUnidadeMedida)

    Private glfControlador As clrUnidadeMedida
    Public ReadOnly Property Controlador() As clrUnidadeMedida Implements SULibrary.ISUFormControlado(Of clrUnidadeMedida).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrUnidadeMedida Implements SULibrary.ISUFormControlado(Of clrUnidadeMedida).CriaAssociaControlador
        Dim loControlador As New clrUnidadeMedida(Me)

        loControlador.mskcdUnidadeMedida = Me.mskcdUnidadeMedida
        loControlador.mskSGUnidadeMedidaTCE = Me.mskSGUnidadeMedidaTCE
        loControlador.sbbButtonBar = Me.sbbButtonBar
        loControlador.txtdsUnidadeMedida = Me.txtdsUnidadeMedida
        loControlador.txtsgUnidadeMedida = Me.txtsgUnidadeMedida
        loControlador.lblTipoDeslocamentoTCE = Me.lblTipoDeslocamentoTCE
        loControlador.cboTipoDeslocamentoTCE = Me.cboTipoDeslocamentoTCE

        CriaAssociaControlador = loControlador
    End Function

    Private Sub mskcdUnidadeMedida_ButtonClick() Handles mskcdUnidadeMedida.ButtonClick
        Controlador.mskcdUnidadeMedida_ButtonClick()
    End Sub

    Private Sub mskSGUnidadeMedidaTCE_ButtonClick() Handles mskSGUnidadeMedidaTCE.ButtonClick
        Controlador.mskSGUnidadeMedidaTCE_ButtonClick()
    End Sub

    Private Sub mskSGUnidadeMedidaTCE_Leave() Handles mskSGUnidadeMedidaTCE.Leave
        Controlador.mskSGUnidadeMedidaTCE_Leave()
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
        'Ativando o Help On Line.
        Select Case [AS].Comum.modXLIB.glbSistema.Sistema
            Case [AS].Comum.enuSistemas.Patrimonio
                Me.HelpContextID = 2
            Case [AS].Comum.enuSistemas.Arquivo
                Me.HelpContextID = 105000000
            Case [AS].Comum.enuSistemas.Protocolo
                Me.HelpContextID = 407020000
            Case [AS].Comum.enuSistemas.Sistema
                Me.HelpContextID = 407020000

        End Select

        'Mover TextBox para acertar a tela Torravo
        If [AS].Comum.modXLIB.glbPrefeitura.UF = [AS].Comum.enuUF.MG Then
            Me.mskSGUnidadeMedidaTCE.Top = 1810
        End If


        Controlador.Form_Load()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdUnidadeMedida_Leave() Handles mskcdUnidadeMedida.Leave
        Controlador.mskcdUnidadeMedida_Leave()
    End Sub

    Private Sub txtdsUnidadeMedida_Leave() Handles txtdsUnidadeMedida.Leave
        Controlador.txtdsUnidadeMedida_Leave()
    End Sub

    Private Sub txtsgUnidadeMedida_Leave() Handles txtsgUnidadeMedida.Leave
        Controlador.txtsgUnidadeMedida_Leave()
    End Sub

    Private Sub cboTipoDeslocamentoTCE_Leave() Handles cboTipoDeslocamentoTCE.Leave
        Controlador.cboTipoDeslocamentoTCE_Leave()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
