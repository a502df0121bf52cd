' Form that hands each of its control events to one controller object, which is given direct
' references to the form's controls. The controller is built lazily on first access to
' Controlador, so every handler works against the same instance and the state it keeps between
' events. The handlers hold no logic of their own.
Imports SULibrary.Funcoes
Imports system.Drawing

Partial Friend Class frmConsultaSugestaoCompra
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrConsultaSugestaoCompra)

    Private glfControlador As clrConsultaSugestaoCompra
    Public ReadOnly Property Controlador As Torravo.CM.clrConsultaSugestaoCompra Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrConsultaSugestaoCompra).Controlador
        Get
            ' The first access creates the controller and wires in the controls. Later accesses
            ' reuse that instance, so values stored in one event are still there in the next.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaSugestaoCompra Implements SULibrary.ISUFormControlado(Of clrConsultaSugestaoCompra).CriaAssociaControlador
        ' The controller receives the form itself plus each control it reads or writes. A control
        ' added to the form must also be assigned here, or the controller has no reference to it.
        Return New clrConsultaSugestaoCompra(Me) With _
                    {.mskcdAlmoxarifado = mskcdAlmoxarifado, .chkinEstoqueMinimo = chkinEstoqueMinimo, .trgSugestaoCompra = trgSugestaoCompra, .mskUnidadeGestora = mskUnidadeGestora, .sbbButtonBar = sbbButtonBar, .chkBloqueado = chkBloqueado, .lbldsAlmoxarifado = lbldsAlmoxarifado}
    End Function

    Private Sub chkinEstoqueMinimo_Leave() Handles chkinEstoqueMinimo.Leave
        Controlador.chkinEstoqueMinimo_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Controlador.mskUnidadeGestora_Enter()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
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

    Private Sub trgSugestaoCompra_DblClick() Handles trgSugestaoCompra.DblClick
        Controlador.trgSugestaoCompra_DblClick()
    End Sub

    ''' <summary>
    ''' All arguments are ByRef and passed straight through. Any Value the controller sets for the
    ''' requested Row and col is returned to the grid as that cell's contents.
    ''' </summary>
    Private Sub trgSugestaoCompra_FetchUnBound(ByRef Row As Integer, ByRef col As Short, ByRef Bookmark As Object, ByRef Value As String) Handles trgSugestaoCompra.FetchUnBound
        Controlador.trgSugestaoCompra_FetchUnBound(Row, col, Bookmark, Value)
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub


End Class
