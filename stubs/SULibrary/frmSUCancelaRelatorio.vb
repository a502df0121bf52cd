' Stands in for the report window of SULibrary's printing (frmCancelaRelatorio): four lines where
' the report says what it is doing (lblPrimeiraLinha(0..3)) and a button that cancels it
' (modSUPRINT.glbRelatorioCancelado, which the reports test between lines).
Namespace Global.SULibrary

    Public Class frmSUCancelaRelatorio
        Inherits Form

        Private ReadOnly glfLinhas(3) As Label

        Public Sub New()
            Text = "Imprimindo"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(420, 150)
            ControlBox = False
            ShowInTaskbar = False
            For i As Integer = 0 To 3
                glfLinhas(i) = New Label With {.Left = 10, .Top = 8 + i * 22, .Width = 400, .Height = 20}
                Controls.Add(glfLinhas(i))
            Next
            Dim locCancela As New Button With {.Text = "Cancelar", .Left = 170, .Top = 100, .Width = 80}
            AddHandler locCancela.Click, Sub() glbRelatorioCancelado = True
            Controls.Add(locCancela)
        End Sub

        ''' <summary>The lines of the window (index 0 to 3).</summary>
        Public ReadOnly Property lblPrimeiraLinha As Label()
            Get
                Return glfLinhas
            End Get
        End Property

    End Class

End Namespace
