Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Windows.Forms
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum
Imports [AS].Comum.modXLIB
Imports Torravo.CM

''' <summary>
''' CMINFORM behind its licence check. modCMINFORM.Main opens the INI and the database, checks the
''' version and then stops at supVerificaLicencaUso, which always refuses; Inicia does what Main
''' does after it (the user, InicializarSistema, mdiPrincipal.Show, the menu by client), with the
''' user the tests write. The screens run on one thread of their own (Tela), as in the program.
''' </summary>
Friend Module Sessao

    Public Const UsuarioTeste As Integer = 9301

    ''' <summary>The texts of the program's message boxes, which the screens' thread answers with OK (or Yes).</summary>
    Public ReadOnly Mensagens As New List(Of String)

    Private ReadOnly glfFila As New BlockingCollection(Of Action)
    Private glfVigia As System.Windows.Forms.Timer
    Private glfTela As Thread
    Private glfMdi As mdiPrincipal

    ''' <summary>Runs parAcao on the screens' thread and waits for it (at most 2 minutes).</summary>
    Public Sub Tela(ByVal parAcao As Action)
        If glfTela Is Nothing Then
            glfTela = New Thread(Sub()
                                     For Each locAcao As Action In glfFila.GetConsumingEnumerable()
                                         locAcao()
                                     Next
                                 End Sub) With {.IsBackground = True}
            glfTela.SetApartmentState(ApartmentState.STA)
            glfTela.Start()
        End If
        Dim locErro As Exception = Nothing
        Dim locFim As New ManualResetEventSlim(False)
        glfFila.Add(Sub()
                        Try
                            parAcao()
                            Application.DoEvents()
                        Catch ex As Exception
                            locErro = ex
                        Finally
                            locFim.Set()
                        End Try
                    End Sub)
        If Not locFim.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("A tela não respondeu (uma mensagem aberta?).")
        If locErro IsNot Nothing Then Throw New Exception(locErro.Message, locErro)
    End Sub

    ''' <summary>CMINFORM's main window, opened once (on the screens' thread).</summary>
    Public Function Inicia() As mdiPrincipal
        If glfMdi IsNot Nothing Then Return glfMdi

        ' A message box (supSMsgBox shows a modal MsgBox) would hold the screens' thread: a timer
        ' of that thread, which ticks inside the box's own loop, keeps its text and closes it.
        glfVigia = New System.Windows.Forms.Timer() With {.Interval = 100}
        AddHandler glfVigia.Tick, Sub()
                                      For Each locForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                          If locForm.GetType().Name <> "MessageBoxForm" OrElse locForm.Tag IsNot Nothing Then Continue For
                                          Dim locCampo = locForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                          Mensagens.Add(If(locCampo Is Nothing, locForm.Text, CStr(locCampo.GetValue(locForm))))
                                          locForm.Tag = "respondida"
                                          locForm.DialogResult = If(locForm.Controls.OfType(Of Button)().Count() > 1, DialogResult.Yes, DialogResult.OK)
                                      Next
                                  End Sub
        glfVigia.Start()

        ' As Main, before the licence check.
        glbRotinas.Inicializa("GartaTor", [AS].Comum.clsVersaoSistema.Sistema)
        If Not supLePathSistema("GARTATOR.MDB@NAOPOSSUIBANCOANEXADO@", supCaminhoAplicacao() & If(Right(supCaminhoAplicacao(), 1) = "\", "", "\") & "GartaTor.INI", False) Then
            Throw New InvalidOperationException("GartaTor.INI não encontrado.")
        End If
        glbPlataformaLC = 2
        funAbreBancoDados()

        ' The user the manager (GARTATOR) hands to the module: one of the tests.
        supExecutaParametros("DELETE FROM Usuario WHERE cdUsuario = @p0", UsuarioTeste)
        supExecutaParametros("INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario) VALUES (@p0, @p1, @p2)", UsuarioTeste, "TESTE", "Usuário dos testes do CMINFORM")

        ' As Main, after the licence check.
        Dim locInicializacao As New Torravo.CM.clsInicializacao
        If Not locInicializacao.InicializarSistema("GartaTor", True) Then Throw New InvalidOperationException("InicializarSistema recusou.")
        glfMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
        glfMdi.Show(0, Nothing)
        glbGenericas.MDI = glfMdi
        supOKSenha()
        glbCdUsuario = UsuarioTeste
        locInicializacao.AjustaMenuPorClienteInformacao(glfMdi, Nothing)
        Application.DoEvents()
        Return glfMdi
    End Function

    ''' <summary>Clicks a menu entry of the main window and returns the screen it opened, shown.</summary>
    Public Function Abre(Of T As Form)(parMenu As ToolStripItem) As T
        parMenu.PerformClick()
        Application.DoEvents()
        Dim locForm As T = Application.OpenForms.OfType(Of T)().Last()
        locForm.Refresh()
        Application.DoEvents()
        Return locForm
    End Function

    ''' <summary>A control of a screen by its name (for the screens the program keeps Friend).</summary>
    Public Function Controle(Of T As Control)(parForm As Form, parNome As String) As T
        Return DirectCast(parForm.Controls.Find(parNome, True).First(), T)
    End Function

    ''' <summary>Types text into a field and leaves it for the next one, as the user does with Tab (so Leave and Validate run).</summary>
    Public Sub Digita(parForm As Form, parCampo As Control, parTexto As String, parProximo As Control)
        parForm.ActiveControl = parCampo
        Application.DoEvents()
        parCampo.Text = parTexto
        parForm.ActiveControl = parProximo
        Application.DoEvents()
    End Sub

    ''' <summary>Presses a button of a screen's button bar.</summary>
    Public Sub Aperta(parBarra As SUControls.SUButtonBar, parBotao As String)
        parBarra.Buttons(parBotao).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a line of a grid (from 1), as the user does with the mouse: the line becomes current and the grid's Click runs.</summary>
    Public Sub Clica(parGrade As SUControls.SUGrid, parLinha As Integer)
        parGrade.RowIndex = parLinha
        Dim locTabela = DirectCast(GetType(SUControls.SUGrid).GetField("_dgv", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(parGrade), DataGridView)
        Dim locColuna As Integer = locTabela.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Visible).Index
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(locTabela, {New DataGridViewCellEventArgs(locColuna, parLinha - 1)})
        Application.DoEvents()
    End Sub

    ''' <summary>The grid's lines, each the texts of the given columns (from 1) joined by "|".</summary>
    Public Function Linhas(parGrade As SUControls.SUGrid, ParamArray parColunas() As Integer) As List(Of String)
        Dim locLinhas As New List(Of String)
        For locLinha As Integer = 1 To parGrade.Rows
            parGrade.RowIndex = locLinha
            locLinhas.Add(String.Join("|", parColunas.Select(Function(c) parGrade.ColumnText(c).Trim())))
        Next
        Return locLinhas
    End Function

    ''' <summary>
    ''' The lines of the report last shown (modSUPRINT's window over the RELATORIO_*.txt it wrote, or
    ''' the formatted document's over its DOCUMENTO_*.txt), each with its runs of blanks made one; the
    ''' window is closed. Empty when none is open.
    ''' </summary>
    Public Function Relatorio() As List(Of String)
        Application.DoEvents()
        Dim locJanela As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Text.StartsWith("RELATORIO_") OrElse f.Text.StartsWith("DOCUMENTO_"))
        If locJanela Is Nothing Then Return New List(Of String)
        Dim locTexto As String = locJanela.Controls.OfType(Of TextBox)().First().Text
        locJanela.Close()
        Return locTexto.Split({vbCrLf}, StringSplitOptions.None).Select(Function(l) Text.RegularExpressions.Regex.Replace(l.Trim(), " {2,}", " ")).ToList()
    End Function

    ''' <summary>
    ''' The entity of another state (parameter UF, through parDados so it is given back): the
    ''' start-up enables the menus of its state's audit court (parMenus) and disables those of the
    ''' others, as when the program starts for it.
    ''' </summary>
    Public Sub Entidade(parDados As Cadastros, parUF As String, ParamArray parMenus() As ToolStripItem)
        parDados.Parametro("UF", parUF)
        For Each locMenu In parMenus
            locMenu.Enabled = True
        Next
        Call New Torravo.CM.clsInicializacao().AjustaMenuPorClienteInformacao(Inicia(), Nothing)
    End Sub

    ''' <summary>The messages shown since parInicio (a count of Mensagens taken before).</summary>
    Public Function MensagensDesde(parInicio As Integer) As String()
        Return Mensagens.Skip(parInicio).ToArray()
    End Function

End Module
