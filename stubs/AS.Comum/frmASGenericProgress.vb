' Stands in for AS.Comum.frmASGenericProgress of the maker's shared library: the "please wait"
' window of a long job, shown while its Using block runs: a title, a status line, an optional
' progress bar (SetTotalProgress / IncProgressByOne) and an optional Cancel button (Cancelado).
' Without a desktop (the web API) there is no window: the job just runs.
Imports System.Windows.Forms

Namespace Global.AS.Comum

    Public Class frmASGenericProgress
        Implements IDisposable

        Private ReadOnly glfJanela As Form
        Private ReadOnly glfStatus As Label
        Private ReadOnly glfBarra As ProgressBar
        Private ReadOnly glfCancela As Button

        ''' <summary>True once the user has pressed Cancel.</summary>
        Public ReadOnly Property Cancelado As Boolean

        Public Sub New(ByVal parTitulo As String, ByVal parMostraProgresso As Boolean, ByVal parPermiteCancelar As Boolean)
            If SULibrary.modSULIB.supAmbienteConsole() Then Exit Sub
            glfJanela = New Form()
            glfStatus = New Label()
            glfBarra = New ProgressBar()
            glfCancela = New Button()
            glfJanela.Text = parTitulo
            glfJanela.FormBorderStyle = FormBorderStyle.FixedDialog
            glfJanela.ControlBox = False
            glfJanela.StartPosition = FormStartPosition.CenterScreen
            glfJanela.ClientSize = New System.Drawing.Size(420, 110)
            glfStatus.SetBounds(12, 12, 396, 36)
            glfStatus.Text = parTitulo
            glfBarra.SetBounds(12, 52, 396, 18)
            glfBarra.Visible = parMostraProgresso
            glfCancela.SetBounds(318, 76, 90, 26)
            glfCancela.Text = "Cancelar"
            glfCancela.Visible = parPermiteCancelar
            AddHandler glfCancela.Click, Sub()
                                             _Cancelado = True
                                             glfCancela.Enabled = False
                                         End Sub
            glfJanela.Controls.AddRange(New Control() {glfStatus, glfBarra, glfCancela})
            glfJanela.Show()
            Atualiza()
        End Sub

        ''' <summary>Shows what the job is doing now.</summary>
        Public Sub Status(ByVal parTexto As String)
            If glfJanela Is Nothing Then Exit Sub
            glfStatus.Text = parTexto
            Atualiza()
        End Sub

        ''' <summary>Starts the bar over for parTotal steps.</summary>
        Public Sub SetTotalProgress(ByVal parTotal As Integer)
            If glfJanela Is Nothing Then Exit Sub
            glfBarra.Minimum = 0
            glfBarra.Maximum = Math.Max(1, parTotal)
            glfBarra.Value = 0
            Atualiza()
        End Sub

        ''' <summary>One more step done.</summary>
        Public Sub IncProgressByOne()
            If glfJanela Is Nothing Then Exit Sub
            If glfBarra.Value < glfBarra.Maximum Then glfBarra.Value += 1
            Atualiza()
        End Sub

        ''' <summary>Hides the window (the job goes on).</summary>
        Public Sub EsconderProgress()
            If glfJanela IsNot Nothing Then glfJanela.Hide()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If glfJanela IsNot Nothing Then glfJanela.Dispose()
        End Sub

        Private Sub Atualiza()
            If glfJanela.Visible Then glfJanela.Refresh()
            Application.DoEvents()
        End Sub

    End Class

End Namespace
