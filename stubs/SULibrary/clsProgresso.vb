' Stands in for SULibrary.clsProgresso (and enuImagemProgresso): the small "please wait" window
' of long jobs, with up to four message lines and a progress bar (ValorMinimo..ValorMaximo, Valor).
' The picture of the original (TipoImagem) and its Cancel button are not drawn.
Namespace Global.SULibrary

    Public Enum enuImagemProgresso
        enuConsultando = 1
        Energia = 2
    End Enum

    Public Class clsProgresso

        Private glfJanela As Form
        Private glfRotulo As Label
        Private glfBarra As ProgressBar
        Private ReadOnly glfMensagens(4) As String
        Private glfMinimo As Integer
        Private glfMaximo As Integer = 100
        Private glfValor As Integer

        Public Property TipoImagem As Integer
        Public Property BotaoCancela As Boolean

        Public Property Mensagem(parLinha As Integer) As String
            Get
                Return glfMensagens(parLinha)
            End Get
            Set(value As String)
                glfMensagens(parLinha) = value
                Atualiza()
            End Set
        End Property

        Public Property ValorMinimo As Integer
            Get
                Return glfMinimo
            End Get
            Set(value As Integer)
                glfMinimo = value
                Atualiza()
            End Set
        End Property

        Public Property ValorMaximo As Integer
            Get
                Return glfMaximo
            End Get
            Set(value As Integer)
                glfMaximo = value
                Atualiza()
            End Set
        End Property

        Public Property Valor As Integer
            Get
                Return glfValor
            End Get
            Set(value As Integer)
                glfValor = value
                Atualiza()
            End Set
        End Property

        Public Sub MostraJanela()
            If Not supAmbienteDesktop() Then Exit Sub
            If glfJanela Is Nothing OrElse glfJanela.IsDisposed Then
                glfJanela = New Form With {.FormBorderStyle = FormBorderStyle.FixedDialog, .ControlBox = False, .ShowInTaskbar = False,
                                           .StartPosition = FormStartPosition.CenterScreen, .Size = New Size(420, 170), .Text = "Aguarde", .TopMost = True}
                glfRotulo = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
                glfBarra = New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 20}
                glfJanela.Controls.Add(glfRotulo)
                glfJanela.Controls.Add(glfBarra)
            End If
            glfJanela.Show()
            Atualiza()
        End Sub

        Public Sub EscondeJanela()
            If glfJanela IsNot Nothing AndAlso Not glfJanela.IsDisposed Then glfJanela.Close()
            glfJanela = Nothing
        End Sub

        Private Sub Atualiza()
            If glfJanela Is Nothing OrElse glfJanela.IsDisposed Then Exit Sub
            glfRotulo.Text = String.Join(vbCrLf, glfMensagens.Skip(1).Where(Function(m) m IsNot Nothing))
            glfBarra.Minimum = Math.Min(glfMinimo, glfMaximo)
            glfBarra.Maximum = Math.Max(glfMinimo, glfMaximo)
            glfBarra.Value = Math.Max(glfBarra.Minimum, Math.Min(glfBarra.Maximum, glfValor))
            glfJanela.Refresh()
            Application.DoEvents()
        End Sub

    End Class

End Namespace
