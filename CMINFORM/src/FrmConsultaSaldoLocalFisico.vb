''' <summary>
''' Windows form whose code holds no logic of its own: each event it handles is passed straight to a
''' method of the same name on a controller object. The controller is built on first use, receives
''' the form itself plus references to its input boxes, grid, button bar and labels, and is kept for
''' the life of the form. All handlers share that one instance, so state the controller keeps
''' between events survives across them.
''' </summary>
Friend Class frmConsultaSaldoLocalFisico
    Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoLocalFisico)

    ''' <summary>
    ''' Stays Nothing until the Controlador property is first read; afterwards it is the single
    ''' controller used by every handler.
    ''' </summary>
    Private glfControlador As clrConsultaSaldoLocalFisico

    Public ReadOnly Property Controlador() As clrConsultaSaldoLocalFisico Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoLocalFisico).Controlador
        Get
            ' Lazy creation: whichever event fires first builds the controller, and later reads
            ' reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Controlador = glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Called from the Controlador getter, which stores the result; calling this directly returns a
    ''' separate controller that is not kept in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaSaldoLocalFisico Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoLocalFisico).CriaAssociaControlador
        Return New clrConsultaSaldoLocalFisico(Me) With {
            .mskcdAlmoxarifado = mskcdAlmoxarifado,
            .mskcdMaterial = mskcdMaterial,
            .txtcdLocalFisico = txtcdLocalFisico,
            .trgSaldoLocalFisico = trgSaldoLocalFisico,
            .mskUnidadeGestora = mskUnidadeGestora,
            .sbbButtonBar = sbbButtonBar,
            .lbldaMaterial = lbldaMaterial,
            .lbldsAlmoxarifado = lbldsAlmoxarifado,
            .lbldsLocalFisico = lbldsLocalFisico
        }
    End Function

    ''' <summary>
    ''' Every handler below only forwards to the controller; behaviour changes belong in the
    ''' controller class, not here.
    ''' </summary>
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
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

    Private Sub txtcdLocalFisico_ButtonClick() Handles txtcdLocalFisico.ButtonClick
        Controlador.txtcdLocalFisico_ButtonClick()

    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()

    End Sub


    Private Sub Form_Load() Handles Me.Load

        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' Paint can fire many times, and each one reaches the controller.
    ''' </summary>
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub


    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()

    End Sub


    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub


    Private Sub trgSaldoLocalFisico_CellChange() Handles trgSaldoLocalFisico.CellChange
        Controlador.trgSaldoLocalFisico_CellChange()

    End Sub

    Private Sub trgSaldoLocalFisico_Enter() Handles trgSaldoLocalFisico.Enter
        Controlador.trgSaldoLocalFisico_Enter()

    End Sub


    ''' <summary>
    ''' KeyCode and Shift arrive ByRef and are handed on unchanged, so the controller gets the same
    ''' variables.
    ''' </summary>
    Private Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtcdLocalFisico.KeyDown
        Controlador.txtcdLocalFisico_KeyDown(KeyCode, Shift)

    End Sub

    ''' <summary>
    ''' KeyAscii is likewise passed through as received.
    ''' </summary>
    Private Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short) Handles txtcdLocalFisico.KeyPress
        Controlador.txtcdLocalFisico_KeyPress(KeyAscii)

    End Sub

    Private Sub txtcdLocalFisico_Leave() Handles txtcdLocalFisico.Leave
        Controlador.txtcdLocalFisico_Leave()

    End Sub

End Class
