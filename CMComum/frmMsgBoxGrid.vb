' Part of CMComum, the product's shared code: a message with a list — the text of the message
' over a grid with the rows of a data container (the materials that stop a note, the movements
' without a management unit ...). Used by the programs as frmMsgBoxGrid.ShowForm(...).
Imports SULibrary
Imports SULibrary.modSULIB

Namespace Global.CM.Comum

    ''' <summary>
    ''' The window has no designer layout: ShowForm builds a new instance on each call, adds its
    ''' controls in code and disposes it through the Using block when it returns.
    ''' </summary>
    Public Class frmMsgBoxGrid
        Inherits Form

        ''' <summary>
        ''' Mostra a mensagem com as linhas do container e espera o usuário: parSimNao pergunta (Sim/Não,
        ''' o resultado volta), parImprime oferece a impressão da lista, parOk mostra o botão OK,
        ''' parCancela o Cancelar, parCritico usa o ícone de erro; parDono é a janela de cima;
        ''' parMaximizada abre a janela maximizada. Fora do desktop devolve OK sem janela.
        ''' </summary>
        Public Shared Function ShowForm(ByVal parMensagem As String, ByVal parTitulo As String, ByVal parDados As clsContainer,
                                        Optional ByVal parSimNao As Boolean = False, Optional ByVal parImprime As Boolean = False,
                                        Optional ByVal parOk As Boolean = True, Optional ByVal parCancela As Boolean = False,
                                        Optional ByVal parCritico As Boolean = False, Optional ByVal parDono As Object = Nothing,
                                        Optional ByVal parMaximizada As Boolean = False) As MsgBoxResult
            ' Outside the desktop, a Sim/Não question gets Ok, which is neither Yes nor No, so
            ' callers comparing with Yes take the negative path.
            If Not supAmbienteDesktop() Then Return MsgBoxResult.Ok
            Using vlJanela As New frmMsgBoxGrid
                vlJanela.Text = If(parTitulo, "")
                vlJanela.Size = New Drawing.Size(720, 440)
                vlJanela.StartPosition = FormStartPosition.CenterScreen
                If parMaximizada Then vlJanela.WindowState = FormWindowState.Maximized
                Dim vlMensagem As New Label With {.Text = If(parMensagem, ""), .Dock = DockStyle.Top, .Height = 80, .Padding = New Padding(8),
                                                   .ForeColor = If(parCritico, Drawing.Color.DarkRed, Drawing.SystemColors.ControlText)}
                Dim vlGrade As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True, .GridLines = True}
                ' Field names are gathered by asking for Fields(0), Fields(1) and so on until the
                ' indexer throws, and the exception ends the loop; with three fields, Fields(3)
                ' throws and three columns result. Any exception ends discovery, so a failure on
                ' Fields(0) leaves no columns.
                Dim vlCampos As New List(Of String)
                If parDados IsNot Nothing Then
                    Try
                        Do
                            vlCampos.Add(parDados.Fields(vlCampos.Count).Name)
                        Loop
                    Catch ex As Exception
                    End Try
                    For Each vlCampo As String In vlCampos
                        vlGrade.Columns.Add(vlCampo, 140)
                    Next
                    ' The walk below moves the container's cursor to EOF, so it is bracketed by
                    ' SaveIndex before MoveFirst and LoadIndex after the loop.
                    parDados.SaveIndex()
                    parDados.MoveFirst()
                    Do While Not parDados.EOF
                        ' Each row reads the values by field name in column order and formats them
                        ' with Texto.
                        vlGrade.Items.Add(New ListViewItem(vlCampos.Select(Function(c) Texto(parDados.FieldByName(c).Value)).ToArray()))
                        parDados.MoveNext()
                    Loop
                    parDados.LoadIndex()
                End If
                ' RightToLeft places the first button added at the right edge: Não sits right of
                ' Sim, Cancelar right of OK, and Imprimir, added last, ends up leftmost.
                Dim vlBotoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
                If parSimNao Then
                    vlBotoes.Controls.Add(New Button With {.Text = "Não", .DialogResult = DialogResult.No})
                    vlBotoes.Controls.Add(New Button With {.Text = "Sim", .DialogResult = DialogResult.Yes})
                Else
                    If parCancela Then vlBotoes.Controls.Add(New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel})
                    ' OK also appears when there is no Cancelar, so parOk = False with parCancela
                    ' = False still shows OK and the window always has a closing button.
                    If parOk OrElse Not parCancela Then vlBotoes.Controls.Add(New Button With {.Text = "OK", .DialogResult = DialogResult.OK})
                End If
                If parImprime Then
                    ' Imprimir has no DialogResult, so clicking it prints and leaves the window
                    ' open.
                    Dim vlImprimir As New Button With {.Text = "Imprimir"}
                    AddHandler vlImprimir.Click, Sub(s, e) ImprimeLista(parTitulo, parMensagem, vlGrade)
                    vlBotoes.Controls.Add(vlImprimir)
                End If
                ' Docking is laid out from the last control added to the first, so the buttons
                ' take the bottom and the message the top before the grid, added first, fills what
                ' is left.
                vlJanela.Controls.Add(vlGrade)
                vlJanela.Controls.Add(vlMensagem)
                vlJanela.Controls.Add(vlBotoes)
                ' An owner is passed only when parDono implements IWin32Window; any other object,
                ' or Nothing, opens the dialog without one.
                Dim vlResultado As DialogResult = If(TryCast(parDono, IWin32Window) Is Nothing, vlJanela.ShowDialog(), vlJanela.ShowDialog(CType(parDono, IWin32Window)))
                ' Closing by the title bar gives DialogResult.Cancel, so even a Sim/Não question
                ' can return MsgBoxResult.Cancel.
                Select Case vlResultado
                    Case DialogResult.Yes : Return MsgBoxResult.Yes
                    Case DialogResult.No : Return MsgBoxResult.No
                    Case DialogResult.Cancel : Return MsgBoxResult.Cancel
                    Case Else : Return MsgBoxResult.Ok
                End Select
            End Using
        End Function

        Private Shared Sub ImprimeLista(ByVal parTitulo As String, ByVal parMensagem As String, ByVal parGrade As ListView)
            If Not modSUPRINT.supInicializaRelatorio(801, "<@" & parTitulo & "@>") Then Exit Sub
            ' CRLF is turned into LF before splitting, so both line-break styles give one printed
            ' line per message line ("A" & vbCrLf & "B" prints "A" then "B"); a Nothing message
            ' prints one empty line.
            For Each vlLinha As String In If(parMensagem, "").Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
                modSUPRINT.supImprimeLinha(vlLinha)
            Next
            modSUPRINT.supImprimeLinha("")
            For Each vlItem As ListViewItem In parGrade.Items
                ' A row prints all its subitems, the first column included, joined by two spaces.
                modSUPRINT.supImprimeLinha(String.Join("  ", vlItem.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
            Next
            modSUPRINT.supFinalizaRelatorio()
        End Sub

        Private Shared Function Texto(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            ' Dates lose their time part here; any other value is converted with CStr and trimmed.
            If TypeOf parValor Is Date Then Return Format(CDate(parValor), "dd/MM/yyyy")
            Return Trim(CStr(parValor))
        End Function

    End Class

End Namespace
