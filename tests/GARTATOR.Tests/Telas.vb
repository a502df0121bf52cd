' Fixture routines the GARTATOR tests share, and CMMOVTO.Tests too (run them on the program's UI
' thread, inside Programa.Executa, below): a screen opened from its menu entry, fields typed into
' and left as the user does, the button bar's buttons pressed, rows written and read back. Screens
' and controls are found by name, since many of the program's forms are Friend.
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

Friend Module Telas

    ''' <summary>The entry of the main window's menu named parNome, at any depth.</summary>
    Friend Function Menu(parNome As String) As ToolStripItem
        Return Itens(Torravo.CM.My.MyProject.Forms.mdiPrincipal.MenuStrip1.Items).Single(Function(i) i.Name = parNome)
    End Function

    Private Iterator Function Itens(parItens As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        For Each locItem As ToolStripItem In parItens
            Yield locItem
            Dim locSubmenu = TryCast(locItem, ToolStripDropDownItem)
            If locSubmenu IsNot Nothing Then
                For Each locFilho In Itens(locSubmenu.DropDownItems)
                    Yield locFilho
                Next
            End If
        Next
    End Function

    ''' <summary>The open windows other than the test's own (never shown) and the message boxes.</summary>
    Friend Function Janelas() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) (f.Visible OrElse f.GetType() IsNot GetType(Form)) AndAlso f.GetType().Name <> "MessageBoxForm").ToList()
    End Function

    ''' <summary>Clicks the menu entry and returns the screen it opened, drawn once (its first paint prepares the controller).</summary>
    Friend Function Abre(parMenu As String) As Form
        Dim locAntes = Janelas()
        Menu(parMenu).PerformClick()
        Programa.ProcessaEventos()
        Dim locTela = Janelas().Except(locAntes).SingleOrDefault()
        Assert.True(locTela IsNot Nothing, parMenu & " opened no screen.")
        locTela.Refresh()
        Programa.ProcessaEventos()
        Return locTela
    End Function

    ''' <summary>Clicks the menu entries in turn (each left to process its events) and returns the messages they showed.</summary>
    Friend Function MensagensDoMenu(ParamArray parMenus() As String) As List(Of String)
        Using locMensagens As New Mensagens()
            For Each locMenu In parMenus
                Menu(locMenu).PerformClick()
                Programa.ProcessaEventos()
            Next
            Return locMensagens.Textos
        End Using
    End Function

    ''' <summary>
    ''' Visualização de Relatórios shows the last report printed: a report printed first (its window
    ''' closed), as any report of the programs prints; the entry's window then holds its pages.
    ''' </summary>
    Friend Sub ConfereVisualizacao()
        Dim locAntes = Janelas()
        Assert.True(SULibrary.modSUPRINT.supInicializaRelatorio(0, "TESTE DE VISUALIZACAO"))
        SULibrary.modSUPRINT.supImprimeLinha("linha impressa pelo teste")
        SULibrary.modSUPRINT.supFinalizaRelatorio()
        Programa.ProcessaEventos()
        Dim locImpresso = Janelas().Except(locAntes).Single()
        Dim locArquivo As String = IO.Path.Combine(SULibrary.modSULIB.supCaminhoAplicacao(), locImpresso.Text)
        locImpresso.Close()
        Try
            Dim locTela = Abre("mnuVisualizacaoRelatorios")
            Assert.Equal(IO.Path.GetFileName(locArquivo), locTela.Text)
            Dim locTexto As String = locTela.Controls.OfType(Of TextBox)().Single().Text
            Assert.Contains("TESTE DE VISUALIZACAO", locTexto)
            Assert.Contains("linha impressa pelo teste", locTexto)
            locTela.Close()
        Finally
            IO.File.Delete(locArquivo)
        End Try
    End Sub

    ''' <summary>The control named parNome on the screen, at any depth (or the form's field of that name).</summary>
    Friend Function Campo(parTela As Control, parNome As String) As Control
        For Each locControle As Control In parTela.Controls
            If locControle.Name = parNome Then Return locControle
            Dim locFilho = Campo(locControle, parNome)
            If locFilho IsNot Nothing Then Return locFilho
        Next
        If TypeOf parTela Is Form Then
            Dim locCampo = parTela.GetType().GetField("_" & parNome, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Dim locControle = If(locCampo Is Nothing, Nothing, TryCast(locCampo.GetValue(parTela), Control))
            Assert.True(locControle IsNot Nothing, "No field " & parNome & " on " & parTela.Name)
            Return locControle
        End If
        Return Nothing
    End Function

    ''' <summary>The screen's button bar.</summary>
    Friend Function Barra(parTela As Form) As SUControls.SUButtonBar
        Return DirectCast(Campo(parTela, "sbbButtonBar"), SUControls.SUButtonBar)
    End Function

    ''' <summary>
    ''' Types text into a field and leaves it as the user does (to parProximo, else to the button
    ''' bar as with the mouse), so its Leave handler runs.
    ''' </summary>
    Friend Sub Digita(parTela As Form, parCampo As String, parTexto As String, Optional parProximo As String = "sbbButtonBar")
        Dim locCampo = Campo(parTela, parCampo)
        ' A field on another tab: the user opens its tab first.
        Dim locPai As Control = locCampo.Parent
        While locPai IsNot Nothing
            If TypeOf locPai Is TabPage AndAlso TypeOf locPai.Parent Is TabControl Then DirectCast(locPai.Parent, TabControl).SelectedTab = DirectCast(locPai, TabPage)
            locPai = locPai.Parent
        End While
        parTela.ActiveControl = locCampo
        Programa.ProcessaEventos()
        locCampo.Text = parTexto
        parTela.ActiveControl = Campo(parTela, parProximo)
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Types the fields given as pairs of name and text, in order, each left to the next one (the last to the button bar, or to a field named after the last pair).</summary>
    Friend Sub Preenche(parTela As Form, ParamArray parPares() As String)
        For i As Integer = 0 To parPares.Length - 2 Step 2
            Digita(parTela, parPares(i), parPares(i + 1), If(i + 2 < parPares.Length, parPares(i + 2), "sbbButtonBar"))
        Next
    End Sub

    ''' <summary>
    ''' Opens the screen of parMenu and saves each record with Grava: its texts typed into parCampos,
    ''' in order, as Preenche does. Returns the messages shown; the screen is closed after.
    ''' </summary>
    Friend Function GravaRegistros(parMenu As String, parCampos As String(), ParamArray parRegistros As String()()) As List(Of String)
        Using locMensagens As New Mensagens()
            Dim locTela = Abre(parMenu)
            For Each locRegistro In parRegistros
                Preenche(locTela, parCampos.Zip(locRegistro, Function(c, t) {c, t}).SelectMany(Function(p) p).ToArray())
                Clica(locTela, "Grava")
            Next
            Dim locTextos = locMensagens.Textos.ToList()
            locTela.Close()
            Return locTextos
        End Using
    End Function

    ''' <summary>Types each code into parCampo (left to parProximo) and presses Exclui; Limpa between one code and the next.</summary>
    Friend Sub Exclui(parTela As Form, parCampo As String, parProximo As String, ParamArray parCodigos() As String)
        For i As Integer = 0 To parCodigos.Length - 1
            If i > 0 Then Clica(parTela, "Limpa")
            Digita(parTela, parCampo, parCodigos(i), parProximo)
            Clica(parTela, "Exclui")
        Next
    End Sub

    ''' <summary>Presses a button of the bar with the mouse: pressed, it takes the focus from the field; released, it clicks.</summary>
    Friend Sub Clica(parTela As Form, parBotao As String)
        Dim locBotao As Control = Barra(parTela).Buttons(parBotao)
        For Each locMensagem In {&H201, &H202} ' WM_LBUTTONDOWN, WM_LBUTTONUP at (5, 5)
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(locBotao, {Message.Create(locBotao.Handle, locMensagem, New IntPtr(If(locMensagem = &H201, 1, 0)), New IntPtr(&H50005))})
            Programa.ProcessaEventos()
        Next
    End Sub

    ''' <summary>Presses a key on a control, as the keyboard raises its KeyDown.</summary>
    Friend Sub Tecla(parControle As Control, parTecla As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(parControle, {New KeyEventArgs(parTecla)})
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Drops parOrigem on parAlvo at (parX, parY) of its area, as the mouse ends a drag of it.</summary>
    Friend Sub Solta(parAlvo As Control, parOrigem As Control, parX As Integer, parY As Integer)
        Dim locPonto = parAlvo.PointToScreen(New Drawing.Point(parX, parY))
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(parAlvo, {New DragEventArgs(New DataObject(GetType(Control).FullName, parOrigem), 0, locPonto.X, locPonto.Y, DragDropEffects.All, DragDropEffects.Move)})
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>The table of the screen's grid (the DataGridView inside the SUGrid), focused as when the user enters it (unless only read).</summary>
    Friend Function Grade(parTela As Form, parNome As String, Optional parEntra As Boolean = True) As DataGridView
        Dim locGrade = Campo(parTela, parNome)
        If parEntra Then
            parTela.ActiveControl = locGrade
            Programa.ProcessaEventos()
        End If
        Return locGrade.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>Types into a cell of the grid (row and column from 1) and leaves it, so the grid's CellValidate runs.</summary>
    Friend Sub DigitaCelula(parGrade As DataGridView, parLinha As Integer, parColuna As Integer, parTexto As String)
        parGrade.CurrentCell = parGrade.Rows(parLinha - 1).Cells(parColuna - 1)
        Assert.True(parGrade.BeginEdit(True), "The cell " & parLinha & "," & parColuna & " is not editable.")
        parGrade.EditingControl.Text = parTexto
        parGrade.NotifyCurrentCellDirty(True)
        parGrade.EndEdit()
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>Double-clicks a cell of the grid (row and column from 1).</summary>
    Friend Sub DuploClique(parGrade As DataGridView, parLinha As Integer, parColuna As Integer)
        parGrade.CurrentCell = parGrade.Rows(parLinha - 1).Cells(parColuna - 1)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(parGrade, {New DataGridViewCellEventArgs(parColuna - 1, parLinha - 1)})
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>The texts of the grid's cells, each row as its cells joined by "|".</summary>
    Friend Function Celulas(parGrade As DataGridView) As List(Of String)
        Return parGrade.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.FormattedValue)))).ToList()
    End Function

    ''' <summary>The first column of the first row the query gives (Nothing without rows).</summary>
    Friend Function Valor(parSQL As String, ParamArray parValores() As Object) As Object
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros(parSQL, locRs, parValores))
        Dim locValor As Object = If(locRs.EOF, Nothing, locRs(0).Value)
        locRs.Close()
        Return If(locValor Is DBNull.Value, Nothing, locValor)
    End Function

    ''' <summary>The rows the query gives, each as its columns joined by "|".</summary>
    Friend Function Linhas(parSQL As String, ParamArray parValores() As Object) As List(Of String)
        Dim locLista As New List(Of String)
        Dim locRs As VBLibrary.DAORecordset = Nothing
        Assert.True(SULibrary.modSUSQL.supCreateRecordsetParametros(parSQL, locRs, parValores))
        Do Until locRs.EOF
            Dim locColunas As New List(Of String)
            For i As Integer = 0 To locRs.Fields.Count - 1
                locColunas.Add(Convert.ToString(locRs(i).Value, Globalization.CultureInfo.InvariantCulture))
            Next
            locLista.Add(String.Join("|", locColunas))
            locRs.MoveNext()
        Loop
        locRs.Close()
        Return locLista
    End Function

    ''' <summary>Runs a statement with parameters @p0, @p1 ...</summary>
    Friend Sub Executa(parSQL As String, ParamArray parValores() As Object)
        SULibrary.modSUSQL.supExecutaParametros(parSQL, parValores)
    End Sub

    ''' <summary>
    ''' Sets general parameters (pairs of key and value) as Parâmetros Gerais saves them, with the
    ''' program's globals read again; Dispose puts the former values back.
    ''' </summary>
    Friend Function Parametros(ParamArray parPares() As String) As IDisposable
        Dim locAntes As New List(Of String())
        For i As Integer = 0 To parPares.Length - 1 Step 2
            Dim locValor = Valor("SELECT dsValor FROM ParametrosGerais WHERE dsChave = @p0", parPares(i))
            locAntes.Add({parPares(i), If(locValor Is Nothing, Nothing, CStr(locValor))})
            [AS].Comum.modXLIB.funGravaParametro(parPares(i), parPares(i + 1))
        Next
        Assert.True(CM.Comum.modCMLIB.fugCarregaParametrosGlobais())
        Return New Restauracao(Sub()
                                   For Each locPar In locAntes
                                       If locPar(1) Is Nothing Then
                                           Executa("DELETE FROM ParametrosGerais WHERE dsChave = @p0", locPar(0))
                                       Else
                                           [AS].Comum.modXLIB.funGravaParametro(locPar(0), locPar(1))
                                       End If
                                   Next
                                   CM.Comum.modCMLIB.fugCarregaParametrosGlobais()
                               End Sub)
    End Function

    Private Class Restauracao
        Implements IDisposable
        Private ReadOnly glfAcao As Action
        Friend Sub New(parAcao As Action)
            glfAcao = parAcao
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            glfAcao()
        End Sub
    End Class

    ''' <summary>The next free code of a table (MAX + 1, at least parMinimo).</summary>
    Friend Function Proximo(parTabela As String, parCampo As String, Optional parMinimo As Integer = 1) As Integer
        Return Math.Max(parMinimo, CInt(Valor("SELECT COALESCE(MAX(" & parCampo & "), 0) + 1 FROM " & parTabela)))
    End Function

End Module

''' <summary>
''' The program's UI thread: its default forms (My.Forms) belong to the thread that creates them, so
''' all its screens run on one thread of their own, with a message loop. Each test project's
''' Programa.vb adds IniciaSessao, what its program's Main does.
''' </summary>
Partial Friend Module Programa

    Private glfThread As Thread
    Private glfInvocador As Form
    Private ReadOnly glfPronto As New ManualResetEventSlim(False)

    ''' <summary>Runs parAcao on the program's UI thread and waits for it; an exception comes back to the caller.</summary>
    Friend Sub Executa(parAcao As Action)
        SyncLock glfPronto
            If glfThread Is Nothing Then
                glfThread = New Thread(Sub()
                                           glfInvocador = New Form() With {.ShowInTaskbar = False}
                                           Dim h = glfInvocador.Handle
                                           glfPronto.Set()
                                           Application.Run()
                                       End Sub)
                glfThread.SetApartmentState(ApartmentState.STA)
                glfThread.IsBackground = True
                glfThread.Start()
                glfPronto.Wait()
            End If
        End SyncLock
        Dim locErro As Exception = Nothing
        glfInvocador.Invoke(Sub()
                                Try
                                    parAcao()
                                Catch ex As Exception
                                    locErro = ex
                                End Try
                            End Sub)
        If locErro IsNot Nothing Then Throw New Exception(locErro.Message, locErro)
    End Sub

    ''' <summary>Lets the screens process their pending events (paint, focus ...).</summary>
    Friend Sub ProcessaEventos()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>Opens a screen the program shows modally (parAbre: its menu entry) and runs parAcao on it inside its modal loop; the screen is closed after.</summary>
    Friend Sub NaTelaModal(Of T As Form)(parAbre As Action, parAcao As Action(Of T))
        Dim locErro As Exception = Nothing
        Dim locTimer As New System.Windows.Forms.Timer() With {.Interval = 100}
        AddHandler locTimer.Tick, Sub()
                                      Dim locTela As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                      If locTela Is Nothing OrElse Not locTela.Visible Then Return
                                      locTimer.Stop()
                                      Try
                                          locTela.Refresh()
                                          ProcessaEventos()
                                          parAcao(locTela)
                                      Catch ex As Exception
                                          locErro = ex
                                      Finally
                                          locTela.Close()
                                      End Try
                                  End Sub
        locTimer.Start()
        Try
            parAbre()
        Finally
            locTimer.Dispose()
        End Try
        If locErro IsNot Nothing Then Throw New Exception(locErro.Message, locErro)
    End Sub

End Module
