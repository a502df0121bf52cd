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

End Module
