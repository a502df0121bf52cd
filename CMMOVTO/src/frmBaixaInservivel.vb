' Wires the form's load, paint, field, button-bar and grid events to one controller object, and
' keeps no logic of its own beyond a help context number and a tooltip. The controller is built on
' first access through the Controlador property and is given references to the form's controls.
' Every handler therefore reaches the same instance and the same controls. Each handler passes its
' arguments straight through, including the KeyAscii values the form receives by reference.
Imports SUControls
Imports SULibrary
Imports VBLibrary.VBRUN

Partial Friend Class frmBaixaInservivel
    Inherits SUForm
    Implements ISUFormControlado(Of clrBaixaInservivel)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the first event or property access
    ''' creates the controller.
    ''' </summary>
    Private glfControlador As clrBaixaInservivel

    ''' <summary>
    ''' Lazy getter: the first call creates and stores the controller, and later calls return the
    ''' stored one, so all handlers share whatever state the controller holds.
    ''' </summary>
    Public ReadOnly Property Controlador As clrBaixaInservivel Implements ISUFormControlado(Of clrBaixaInservivel).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Builds a controller around this form and assigns it each control it works on. Calling this
    ''' directly returns a new instance that is not stored in the backing field, unlike access
    ''' through Controlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrBaixaInservivel Implements ISUFormControlado(Of clrBaixaInservivel).CriaAssociaControlador

        Return New clrBaixaInservivel(Me) With { _
              .picvlUnitario = Me.picvlUnitario _
            , .sbbButtonBar = Me.sbbButtonBar _
            , .mskcdAlmoxarifado = Me.mskcdAlmoxarifado _
            , .mskcdMaterial = Me.mskcdMaterial _
            , .mskdsProduto = Me.mskdsProduto _
            , .mskqtdBaixar = Me.mskqtdBaixar _
            , .mskvlUnitario = Me.mskvlUnitario _
            , .mskvlCustoMedio = Me.mskvlCustoMedio _
            , .mskdsJustificativa = Me.mskdsJustificativa _
            , .msksldMaterial = Me.msksldMaterial _
            , .lblUnidadeMedida = Me.lblUnidadeMedida _
            , .msknrBaixa = Me.msknrBaixa _
            , .mskdtMovimento = Me.mskdtMovimento _
            , .mskcdMotivo = Me.mskcdMotivo _
            , .mskvlTotalBaixa = Me.mskvlTotalBaixa _
            , .trgItens = Me.trgItens _
        }
    End Function

    ''' <summary>
    ''' The controller's load logic runs first, and only then is the help context number set on the
    ''' form.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()

        Me.HelpContextID = 414011000
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii comes from the control by reference and is handed to the controller unchanged.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdMotivo_ButtonClick() Handles mskcdMotivo.ButtonClick
        Controlador.mskcdMotivo_ButtonClick()
    End Sub

    Private Sub MskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Controlador.MskcdMotivo_Leave()
    End Sub

    Private Sub mskdsJustificativa_Leave() Handles mskdsJustificativa.Leave
        Controlador.mskdsJustificativa_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub mskNrBaixa_ButtonClick() Handles msknrBaixa.ButtonClick
        Controlador.mskNrBaixa_ButtonClick()
    End Sub

    Private Sub msknrBaixa_KeyPress(ByRef KeyAscii As Short) Handles msknrBaixa.KeyPress
        Controlador.msknrBaixa_KeyPress(KeyAscii)
    End Sub

    Private Sub mskNrBaixa_Leave() Handles msknrBaixa.Leave
        Controlador.mskNrBaixa_Leave()
    End Sub

    Private Sub mskqtdBaixar_Leave() Handles mskqtdBaixar.Leave
        Controlador.mskqtdBaixar_Leave()
    End Sub

    Private Sub mskvlUnitario_Leave() Handles mskvlUnitario.Leave
        Controlador.mskvlUnitario_Leave()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    ''' <summary>
    ''' The tooltip text for the unit value picture is requested from the controller only after its
    ''' clearing logic has run. Then the tooltip component is switched on.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()

        ToolTip2.SetToolTip(Me.picvlUnitario, Controlador.funConfiguraToolTip())

        ToolTip2.Active = True
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub trgItens_DblClick() Handles trgItens.DblClick
        Controlador.trgItens_DblClick()
    End Sub

    ''' <summary>
    ''' The grid's row index is passed to the controller exactly as received.
    ''' </summary>
    Private Sub trgItens_RowDelete(ByVal Row As Integer) Handles trgItens.RowDelete
        Controlador.trgItens_RowDelete(Row)
    End Sub

End Class
