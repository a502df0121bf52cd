''' <summary>
''' Presents a form whose event handlers do no work of their own but forward each event to a
''' CM.clrLimpeza controller, which receives references to the form's input fields, button bar,
''' labels and picture boxes. The controller is built lazily through the Controlador property the
''' first time any handler runs, then reused. Separately, a timer makes a panel's text colour
''' alternate between two colours on every tick until saving switches the timer off.
''' </summary>
Friend Class frmLimpeza
    Implements SULibrary.ISUFormControlado(Of CM.clrLimpeza)

    Dim glfControlador As CM.clrLimpeza
    ''' <summary>
    ''' Toggle state for TimCor_Timer; it starts at 0 and the timer only ever sets it to 0 or 1.
    ''' </summary>
    Private locCor As Short

    ReadOnly Property Controlador() As CM.clrLimpeza Implements SULibrary.ISUFormControlado(Of CM.clrLimpeza).Controlador
        Get
            ' Created once on first access and cached in glfControlador, so every handler shares
            ' the same controller and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Controlador = glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As CM.clrLimpeza Implements SULibrary.ISUFormControlado(Of CM.clrLimpeza).CriaAssociaControlador
        ' The controller gets the form itself plus direct references to its controls, so it reads
        ' and updates them without going back through the form.
        Return New Torravo.CM.clrLimpeza(Me) With {
            .mskcdMotivo = mskcdMotivo, .sbbButtonBar = sbbButtonBar, .mskDataReferencia = mskDataReferencia, .optAte = optAte, .optDe = optDe, .mskdtMovimento = mskdtMovimento, .InicioMovimentoVencimento = InicioMovimentoVencimento, .picRelogio0 = picRelogio0, .lblRegistro = lblRegistro, .FimMovimentoVencimento = FimMovimentoVencimento, .picOK1 = picOK1, .InicioMovimentoLocal = InicioMovimentoLocal, .FimMovimentoLocal = FimMovimentoLocal, .picOK2 = picOK2, .InicioProximoMovimento = InicioProximoMovimento, .FimProximoMovimento = FimProximoMovimento, .picOK3 = picOK3, .InicioCompactacao = InicioCompactacao, .FimCompactacao = FimCompactacao, .picOK10 = picOK10, .InicioRequisicao = InicioRequisicao, .FimRequisicao = FimRequisicao, .picOK4 = picOK4, .InicioRecibo = InicioRecibo, .FimRecibo = FimRecibo, .picOK5 = picOK5, .InicioNotaFiscal = InicioNotaFiscal, .FimNotaFiscal = FimNotaFiscal, .picOK6 = picOK6, .InicioSaldomensal = InicioSaldomensal, .FimSaldomensal = FimSaldomensal, .picOK7 = picOK7, .InicioSaldomensalLocal = InicioSaldomensalLocal, .FimSaldomensalLocal = FimSaldomensalLocal, .picOK13 = picOK13, .InicioMovimento = InicioMovimento, .FimMovimento = FimMovimento, .picOK8 = picOK8, .picOK14 = picOK14, .InicioMovimentoVencimento1 = InicioMovimentoVencimento1, .FimMovimentoVencimento1 = FimMovimentoVencimento1, .picOK9 = picOK9, .InicioImplantacao = InicioImplantacao, .FimImplantacao = FimImplantacao, .picOK11 = picOK11, .lbldsMotivo = lbldsMotivo}
    End Function

    Private Sub mskcdMotivo_ButtonClick() Handles mskcdMotivo.ButtonClick
        Controlador.mskcdMotivo_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
        ' Disabling the timer after saving stops the alternating colour; the panel keeps whichever
        ' colour the last tick set.
        TimCor.Enabled = False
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

    Private Sub mskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Controlador.mskcdMotivo_Leave()
    End Sub

    Private Sub mskDataReferencia_Leave() Handles mskDataReferencia.Leave
        Controlador.mskDataReferencia_Leave()
    End Sub
    Private Sub TimCor_Timer() Handles TimCor.Timer
        ' locCor flips each tick: with 0 the colour converted from OLE value &HFF is applied and
        ' locCor becomes 1, with 1 blue is applied and locCor returns to 0.
        If locCor = 0 Then
            Panel.ForeColor = VBLibrary.VB6Support.FromOleColor6(CInt(&HFF&))
            locCor = 1
        Else
            Panel.ForeColor = System.Drawing.Color.Blue
            locCor = 0
        End If
    End Sub

End Class
