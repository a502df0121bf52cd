' Stands in for the lookup window of SULibrary (frmSUPesquisa): a list of the rows of a query with
' a search box; Enter/double-click chooses, Esc cancels. Opened by modSULIB.supConsultaTabela2.
Imports VBLibrary

Namespace Global.SULibrary

    Friend Class frmSUConsulta
        Inherits Form

        Private ReadOnly glfLista As New ListView()
        Private ReadOnly glfBusca As New TextBox()
        Private ReadOnly glfRecordset As DAORecordset
        Private ReadOnly glfCampos As New List(Of String)
        Private ReadOnly glfRetorno As List(Of String)
        Private ReadOnly glfCampoBusca As String
        Private ReadOnly glfSQL As String
        Private ReadOnly glfLinhas As New List(Of String())
        Private ReadOnly glfValoresRetorno As New List(Of String)

        ''' <summary>The glbRetorno fields of the chosen row, joined by "@".</summary>
        Public Property Escolha As String = ""

        Public Sub New(parTitulo As String, parSQL As String, parCampos As String, parColunas As String, parTamanhos As String, parRetorno As String)
            Text = parTitulo
            StartPosition = FormStartPosition.CenterScreen
            Size = New Size(640, 420)
            KeyPreview = True
            glfSQL = parSQL
            For Each locCampo As String In If(parCampos, "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If locCampo.StartsWith("@") Then glfCampoBusca = locCampo.Substring(1)
                glfCampos.Add(locCampo.TrimStart("@"c))
            Next
            glfRetorno = If(parRetorno, "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
            Dim locTitulos As List(Of String) = Partes(parColunas)
            Dim locTamanhos As List(Of String) = Partes(parTamanhos)

            glfBusca.Dock = DockStyle.Top
            glfLista.Dock = DockStyle.Fill
            glfLista.View = View.Details
            glfLista.FullRowSelect = True
            glfLista.HideSelection = False
            glfLista.MultiSelect = False
            Controls.Add(glfLista)
            Controls.Add(glfBusca)

            ' An "@" left in the SQL (outside quotes) takes what is typed: read everything and filter here.
            Dim locSQL As String = glfSQL
            If TemArroba(locSQL) Then locSQL = TrocaArroba(locSQL, "LIKE '%'")
            If Not supConsultaSQL(locSQL, 0, Nothing, glfRecordset) Then glfRecordset = New DAORecordset()
            If glfCampos.Count = 0 AndAlso glfRecordset.RecordCount >= 0 Then
                For i As Integer = 0 To glfRecordset.Fields.Count - 1
                    glfCampos.Add(glfRecordset.Fields(i).Name)
                Next
            End If
            For i As Integer = 0 To glfCampos.Count - 1
                Dim locLargura As Integer = 15
                If i < locTamanhos.Count Then Integer.TryParse(locTamanhos(i), locLargura)
                glfLista.Columns.Add(If(i < locTitulos.Count, locTitulos(i), glfCampos(i)), Math.Max(40, locLargura * 8))
            Next
            Do Until glfRecordset.EOF
                Dim locLinha(glfCampos.Count - 1) As String
                For i As Integer = 0 To glfCampos.Count - 1
                    locLinha(i) = Valor(glfCampos(i))
                Next
                glfLinhas.Add(locLinha)
                glfValoresRetorno.Add(String.Join("@", glfRetorno.Select(Function(c) Valor(c))))
                glfRecordset.MoveNext()
            Loop
            Filtra()
            AddHandler glfBusca.TextChanged, Sub() Filtra()
            AddHandler glfLista.DoubleClick, Sub() Escolhe()
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                Escolhe() : e.Handled = True
            ElseIf e.KeyCode = Keys.Escape Then
                DialogResult = DialogResult.Cancel
            ElseIf (e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up) AndAlso glfBusca.Focused AndAlso glfLista.Items.Count > 0 Then
                glfLista.Focus()
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub Escolhe()
            If glfLista.SelectedItems.Count = 0 Then Exit Sub
            Escolha = glfValoresRetorno(CInt(glfLista.SelectedItems(0).Tag))
            DialogResult = DialogResult.OK
        End Sub

        Private Sub Filtra()
            Dim locBusca As String = glfBusca.Text.Trim()
            Dim locColuna As Integer = If(glfCampoBusca Is Nothing, -1, glfCampos.FindIndex(Function(c) String.Equals(c, glfCampoBusca, StringComparison.OrdinalIgnoreCase)))
            glfLista.BeginUpdate()
            glfLista.Items.Clear()
            For i As Integer = 0 To glfLinhas.Count - 1
                Dim locLinha As String() = glfLinhas(i)
                Dim locAchou As Boolean = locBusca = "" OrElse
                    If(locColuna >= 0, locLinha(locColuna).IndexOf(locBusca, StringComparison.OrdinalIgnoreCase) >= 0,
                       locLinha.Any(Function(v) v.IndexOf(locBusca, StringComparison.OrdinalIgnoreCase) >= 0))
                If Not locAchou Then Continue For
                Dim locItem As New ListViewItem(locLinha) With {.Tag = i}
                glfLista.Items.Add(locItem)
            Next
            If glfLista.Items.Count > 0 Then glfLista.Items(0).Selected = True
            glfLista.EndUpdate()
        End Sub

        Private Function Valor(parCampo As String) As String
            Try
                Dim locValor As Object = glfRecordset(parCampo).Value
                If locValor Is Nothing OrElse TypeOf locValor Is DBNull Then Return ""
                If TypeOf locValor Is Date Then Return DirectCast(locValor, Date).ToString("dd/MM/yyyy")
                Return CStr(locValor).Trim()
            Catch ex As IndexOutOfRangeException
                Return ""
            End Try
        End Function

        Private Shared Function Partes(parTexto As String) As List(Of String)
            Dim locTexto As String = If(parTexto, "").Trim()
            If locTexto.Contains("[") Then
                Return System.Text.RegularExpressions.Regex.Matches(locTexto, "\[([^\]]*)\]").Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToList()
            End If
            Return locTexto.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End Function

        Private Shared Function TemArroba(parSQL As String) As Boolean
            Return TrocaArroba(parSQL, "") <> parSQL
        End Function

        ''' <summary>The "@" of the SQL that stands outside quotes and isn't part of a name (@@, @p).</summary>
        Private Shared Function TrocaArroba(parSQL As String, parPor As String) As String
            Dim locSaida As New Text.StringBuilder()
            Dim locAspas As Char = Nothing
            For i As Integer = 0 To parSQL.Length - 1
                Dim c As Char = parSQL(i)
                If locAspas <> Nothing Then
                    If c = locAspas Then locAspas = Nothing
                ElseIf c = "'"c OrElse c = """"c Then
                    locAspas = c
                ElseIf c = "@"c AndAlso (i + 1 >= parSQL.Length OrElse Not (Char.IsLetterOrDigit(parSQL(i + 1)) OrElse parSQL(i + 1) = "@"c)) AndAlso (i = 0 OrElse parSQL(i - 1) <> "@"c) Then
                    locSaida.Append(parPor) : Continue For
                End If
                locSaida.Append(c)
            Next
            Return locSaida.ToString()
        End Function

    End Class

End Namespace
