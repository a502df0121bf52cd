' Forwards each event this form handles to a clrSaldo controller, which is created on first use
' and given references to the form and its input controls and button bar. Every handler only calls
' the controller method of the same name and passes its arguments straight through, including
' ByRef ones, so the controller can change them. The form keeps no state of its own except the
' controller reference.
Imports SUControls
Imports SULibrary
Imports VBLibrary.VB6
Friend Class frmSaldo
    Implements ISUFormControlado(Of clrSaldo)

    ''' <summary>
    ''' Backing field for Controlador; it stays Nothing until the property is first read.
    ''' </summary>
    Private glfControlador As clrSaldo
    Public ReadOnly Property Controlador As clrSaldo Implements ISUFormControlado(Of clrSaldo).Controlador
        Get
            ' Lazy creation: the first event to fire builds the controller, and every later read
            ' returns that same instance, so its state carries over from one event to the next.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrSaldo Implements ISUFormControlado(Of clrSaldo).CriaAssociaControlador
        ' The form is passed to the constructor, but the control references are set by the object
        ' initializer, which runs after the constructor. The constructor therefore cannot rely on
        ' these control fields being set yet.
        Return New clrSaldo(Me) With {
                                            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
                                            .mskdtMovimento = Me.mskdtMovimento,
                                            .mskcdMaterial = Me.mskcdMaterial,
                                            .txtqtdeMaterial = Me.txtqtdeMaterial,
                                            .txtvlCustoMedio = Me.txtvlCustoMedio,
                                            .txtValor = Me.txtValor,
                                            .mskcdMotivo = Me.mskcdMotivo,
                                            .sbbButtonBar = Me.sbbButtonBar,
                                            .txtVencimento = Me.txtVencimento,
                                            .txtDsUnidade = Me.txtDsUnidade,
                                            .txtLocalFisico = Me.txtLocalFisico
                                            }
    End Function

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdMotivo_ButtonClick() Handles mskcdMotivo.ButtonClick
        Controlador.mskcdMotivo_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Cancel is ByRef, so any value the controller assigns is seen by whoever called this method.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdMaterial_Enter() Handles mskcdMaterial.Enter
        Controlador.mskcdMaterial_Enter()
    End Sub
    ''' <summary>
    ''' KeyAscii is passed ByRef, so any value the controller writes to it comes back through this
    ''' handler's own ByRef parameter.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub MskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Controlador.MskcdMotivo_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub

    ''' <summary>
    ''' The button bar's string argument is forwarded unchanged; the form does not inspect it.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub txtLocalFisico_Enter() Handles txtLocalFisico.Enter
        Controlador.txtLocalFisico_Enter()
    End Sub

    ''' <summary>
    ''' Leave runs when focus exits the field, so whatever the controller does here happens after
    ''' editing ends rather than on each keystroke.
    ''' </summary>
    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Controlador.txtqtdeMaterial_Leave()
    End Sub
    Private Sub txtVencimento_Enter() Handles txtVencimento.Enter
        Controlador.txtVencimento_Enter()
    End Sub

    Private Sub txtvlCustoMedio_Leave() Handles txtvlCustoMedio.Leave
        Controlador.txtvlCustoMedio_Leave()
    End Sub
End Class
