Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Windows.Forms
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum
Imports [AS].Comum.modXLIB
Imports Torravo.CM
Imports Xunit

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

    ''' <summary>Runs parAcao on the screens' thread with CMINFORM's main window (Inicia) and a new set of rows (Cadastros), removed after.</summary>
    Public Sub ComDados(parAcao As Action(Of mdiPrincipal, Cadastros))
        Tela(Sub()
                 Dim locMdi = Inicia()
                 Using locDados As New Cadastros()
                     parAcao(locMdi, locDados)
                 End Using
             End Sub)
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

    ''' <summary>Types each field given with its text (control, text, control, text ...) and leaves it for the next one; the last control given is the one left to.</summary>
    Public Sub Preenche(parForm As Form, ParamArray parCampos() As Object)
        For locI As Integer = 0 To parCampos.Length - 3 Step 2
            Digita(parForm, DirectCast(parCampos(locI), Control), CStr(parCampos(locI + 1)), DirectCast(parCampos(locI + 2), Control))
        Next
    End Sub

    ''' <summary>Opens the screen of a menu entry (of type T), runs parAcao on it and closes it; parMensagens gets the messages shown meanwhile.</summary>
    Public Sub NaTela(Of T As Form)(parMenu As ToolStripItem, ByRef parMensagens As String(), parAcao As Action(Of T))
        NaTela(Function() Abre(Of T)(parMenu), parMensagens, parAcao)
    End Sub

    ''' <summary>Opens a screen with parAbre, runs parAcao on it and closes it; parMensagens gets the messages shown meanwhile.</summary>
    Public Sub NaTela(Of T As Form)(parAbre As Func(Of T), ByRef parMensagens As String(), parAcao As Action(Of T))
        Dim locInicio = Mensagens.Count
        Dim locForm = parAbre()
        parAcao(locForm)
        parMensagens = MensagensDesde(locInicio)
        locForm.Close()
    End Sub

    ''' <summary>
    ''' Prints the report of a menu entry's screen (of type T): its filters typed by parPreenche (which
    ''' may also print and be refused first), Imprime pressed, the screen closed. Returns the lines
    ''' printed (Relatorio, empty when nothing was); parMensagens gets the messages shown meanwhile.
    ''' </summary>
    Public Function Imprime(Of T As Form)(parMenu As ToolStripItem, ByRef parMensagens As String(), parPreenche As Action(Of T)) As List(Of String)
        Return Imprime(Function() Abre(Of T)(parMenu), parMensagens, parPreenche)
    End Function

    ''' <summary>Prints the report of the screen parAbre opens, as the other Imprime does.</summary>
    Public Function Imprime(Of T As Form)(parAbre As Func(Of T), ByRef parMensagens As String(), parPreenche As Action(Of T)) As List(Of String)
        Dim locLinhas As List(Of String) = Nothing
        NaTela(parAbre, parMensagens, Sub(parForm)
                                          parPreenche(parForm)
                                          Aperta(Controle(Of SUControls.SUButtonBar)(parForm, "sbbButtonBar"), "Imprime")
                                          locLinhas = Relatorio()
                                      End Sub)
        Return locLinhas
    End Function

    ''' <summary>
    ''' A period report's refusals of its period (parInicial, parFinal: the names of its date fields),
    ''' with a warehouse of a new set: the screen of the menu entry parMenu (of type T) opened, the
    ''' warehouse typed into mskcdAlmoxarifado and left for the initial date (or what parAntes types
    ''' instead), the period from today back to the first of last month printed, then the period from
    ''' the first of last month to the same day (to today with parAteHoje) printed. Returns the
    ''' messages shown; nothing may have been printed.
    ''' </summary>
    Public Function RecusasDoPeriodo(Of T As Form)(parMenu As Func(Of mdiPrincipal, ToolStripItem), parInicial As String, parFinal As String, Optional parAteHoje As Boolean = False, Optional parAntes As Action(Of T, Cadastros, Integer) = Nothing) As String()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Tela(Sub()
                 Dim locMdi = Inicia()
                 Using locDados As New Cadastros()
                     Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                     Dim locAnterior = New Date(Today.Year, Today.Month, 1).AddMonths(-1).ToString("dd/MM/yyyy")
                     locRelatorio = Imprime(Of T)(parMenu(locMdi), locMensagens,
                         Sub(parForm)
                             Dim locInicial = Controle(Of Control)(parForm, parInicial)
                             Dim locFinal = Controle(Of Control)(parForm, parFinal)
                             Dim locBarra = Controle(Of SUControls.SUButtonBar)(parForm, "sbbButtonBar")
                             If parAntes Is Nothing Then
                                 Digita(parForm, Controle(Of Control)(parForm, "mskcdAlmoxarifado"), CStr(locAlmoxarifado), locInicial)
                             Else
                                 parAntes(parForm, locDados, locAlmoxarifado)
                             End If
                             Preenche(parForm, locInicial, Today.ToString("dd/MM/yyyy"), locFinal, locAnterior, locBarra)
                             Aperta(locBarra, "Imprime")
                             Preenche(parForm, locInicial, locAnterior, locFinal, If(parAteHoje, Today.ToString("dd/MM/yyyy"), locAnterior), locBarra)
                         End Sub)
                 End Using
             End Sub)
        Assert.Empty(locRelatorio)
        Return locMensagens
    End Function

    ''' <summary>
    ''' Consultas > Bens and Obras: a blocked product of the screen's type (parTipo 2 bens, 3 obras)
    ''' abbreviated parNome (its description parNome & " COMPLETA"), typed into the screen of the menu
    ''' entry parMenu (of type T) and consulted, shows its description, abbreviation, class, unit and
    ''' block, and no message.
    ''' </summary>
    Public Sub ConsultaProduto(Of T As Form)(parMenu As Func(Of mdiPrincipal, ToolStripItem), parTipo As Integer, parNome As String)
        Dim locTela As New List(Of String)
        Dim locEsperada As String = ""
        Dim locMensagens() As String = Nothing
        Tela(Sub()
                 Dim locMdi = Inicia()
                 Using locDados As New Cadastros()
                     Dim locProduto = locDados.Material(parNome, parTipo)
                     Cadastros.Executa("UPDATE Produto SET dsMaterial = @p1, inBloqueio = -1 WHERE cdMaterial = @p0", locProduto, parNome & " COMPLETA")
                     locEsperada = parNome & " COMPLETA|" & parNome & "|CLASSE DE TESTE " & locDados.ClasseDoTipo(parTipo) & "|UNIDADE DE TESTE|True"
                     NaTela(Of T)(parMenu(locMdi), locMensagens,
                         Sub(locForm)
                             Dim locBloqueio = Controle(Of SUControls.SUCheckBox)(locForm, "chkBloqueio")
                             Digita(locForm, Controle(Of Control)(locForm, "mskcdProduto"), CStr(locProduto), locBloqueio)
                             Aperta(Controle(Of SUControls.SUButtonBar)(locForm, "sbbButtonBar"), "Consulta")
                             locTela.Add(String.Join("|", {"lbldsProduto", "lbldaProduto", "lbldsClassificacao", "lbldsUnidadeMedida"}.Select(Function(n) Controle(Of SUControls.SULabel)(locForm, n).Caption).Concat({CStr(locBloqueio.Checked)})))
                         End Sub)
                 End Using
             End Sub)
        Assert.Empty(locMensagens)
        Assert.Equal({locEsperada}, locTela)
    End Sub

    ''' <summary>
    ''' Relatórios > Bens Patrimoniais and Obras e Serviços: two products of the screen's type (parTipo
    ''' 2 bens, 3 obras) named parNomes, printed from the screen of the menu entry parMenu (of type T)
    ''' for their classification: each listed (code, description, abbreviation, unit) and the count, no message.
    ''' </summary>
    Public Sub ImprimeProdutosDaClasse(Of T As Form)(parMenu As Func(Of mdiPrincipal, ToolStripItem), parTipo As Integer, ParamArray parNomes() As String)
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Tela(Sub()
                 Dim locMdi = Inicia()
                 Using locDados As New Cadastros()
                     locEsperado = parNomes.Select(Function(n) locDados.Material(n, parTipo) & " " & n & " " & n & " UT").Concat({"Quantidade Listada: " & parNomes.Length}).ToArray()
                     locLinhas = Imprime(Of T)(parMenu(locMdi), locMensagens,
                         Sub(locForm) Digita(locForm, Controle(Of Control)(locForm, "mskcdClasseReduzido"), CStr(locDados.ClasseDoTipo(parTipo)), Controle(Of Control)(locForm, "mskcdProduto")))
                 End Using
             End Sub)
        ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>What RecusasDoPeriodo types first on the expiry reports: Imprime with nothing typed, then the set's management unit and the warehouse, left for the initial date.</summary>
    Public Sub UnidadeGestoraEAlmoxarifado(parForm As Form, parDados As Cadastros, parAlmoxarifado As Integer)
        Aperta(Controle(Of SUControls.SUButtonBar)(parForm, "sbbButtonBar"), "Imprime")
        Preenche(parForm, Controle(Of Control)(parForm, "mskUnidadeGestora"), CStr(parDados.UnidadeGestora), Controle(Of Control)(parForm, "mskcdAlmoxarifado"), CStr(parAlmoxarifado), Controle(Of Control)(parForm, "mskdtInicial"))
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
    ''' Checks a report printed without a message: its lines hold parEsperado's, in that order but for
    ''' the parQuantas from parDe (from 0), which the report's SQL leaves in any order among themselves.
    ''' </summary>
    Public Sub ConfereImpressao(parEsperado As String(), parLinhas As List(Of String), parMensagens As String(), Optional parDe As Integer = 0, Optional parQuantas As Integer = 0)
        Dim locOrdena = Function(t As String()) t.Take(parDe).Concat(t.Skip(parDe).Take(parQuantas).OrderBy(Function(l) l, StringComparer.Ordinal)).Concat(t.Skip(parDe + parQuantas)).ToArray()
        Assert.Empty(parMensagens)
        Assert.Equal(locOrdena(parEsperado), locOrdena(parLinhas.Where(Function(l) parEsperado.Contains(l)).ToArray()))
    End Sub

    ''' <summary>
    ''' The grid's lines (as Linhas gives them) with the column parData (from 0; -1: none) shown as a
    ''' date dd/MM/yyyy and the columns from parNumeros on (but parExceto) as numbers without trailing zeros.
    ''' </summary>
    Public Function Formata(parLinhas As IEnumerable(Of String), parData As Integer, Optional parNumeros As Integer = Integer.MaxValue, Optional parExceto As Integer = -1) As IEnumerable(Of String)
        Return parLinhas.Select(Function(l) String.Join("|", l.Split("|"c).Select(Function(c, i) If(i = parData, CDate(c).ToString("dd/MM/yyyy"), If(i >= parNumeros AndAlso i <> parExceto, CDec(c).ToString("0.##"), c)))))
    End Function

    ''' <summary>The lines of the report last shown, as Impressos.Relatorio reads them (its window closed).</summary>
    Public Function Relatorio(Optional parComoImpresso As Boolean = False) As List(Of String)
        Return Impressos.Relatorio(parComoImpresso)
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
