Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Módulos\Informações and Movimentações: with every warehouse in a management unit and a unit of
''' direct administration, the entry starts CMINFORM.EXE or CMMOVTO.EXE beside the program as a process
''' of its own, which stops at its licence refusal (its message box, titled with the module's name, is
''' on the screen); the start is logged. Módulos\Cadastros names CADASTRO.EXE, another product that is
''' not here: the screen's message says so. A warehouse without a management unit stops the modules
''' with the program's message.
''' </summary>
Public Class ModulosTests

    ''' <summary>
    ''' These are native libX11 entry points, used in this class only by Titulos. They need an X
    ''' display and libX11 to be present, just as Processos needs /proc.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (parNome As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (parDisplay As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (parDisplay As IntPtr, parJanela As IntPtr, ByRef parRaiz As IntPtr, ByRef parPai As IntPtr, ByRef parFilhos As IntPtr, ByRef parQuantos As UInteger) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (parDisplay As IntPtr, parJanela As IntPtr, ByRef parNome As IntPtr) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (parDados As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (parDisplay As IntPtr) As Integer

    ''' <summary>The titles of the windows on the X display, of every process.</summary>
    Private Shared Function Titulos() As List(Of String)
        ' Titulos walks the whole window tree depth-first from the root and records the name of
        ' each window that has one. Windows of other processes are seen too, which is how the
        ' started module's window is found.
        Dim locTitulos As New List(Of String)
        Dim locDisplay = XOpenDisplay(IntPtr.Zero)
        ' The delegate is declared as Nothing first so that the lambda below can call itself
        ' recursively through the variable.
        Dim locVisita As Action(Of IntPtr) = Nothing
        locVisita = Sub(parJanela)
                        Dim locNome As IntPtr
                        ' A title is taken only when XFetchName returns nonzero and a non-null
                        ' pointer. The string that X allocated is copied and then freed.
                        If XFetchName(locDisplay, parJanela, locNome) <> 0 AndAlso locNome <> IntPtr.Zero Then
                            locTitulos.Add(Marshal.PtrToStringAnsi(locNome))
                            XFree(locNome)
                        End If
                        Dim locRaiz, locPai, locFilhos As IntPtr, locQuantos As UInteger
                        ' A failed query yields no child list, so this branch of the tree is
                        ' abandoned.
                        If XQueryTree(locDisplay, parJanela, locRaiz, locPai, locFilhos, locQuantos) = 0 Then Return
                        For i As Integer = 0 To CInt(locQuantos) - 1
                            ' The children come back as an array of window ids, one pointer-sized
                            ' entry each. Child i sits at offset i * IntPtr.Size, for example
                            ' offset 16 for the third child on a 64-bit process.
                            locVisita(Marshal.ReadIntPtr(locFilhos, i * IntPtr.Size))
                        Next
                        ' The child array is memory owned by X. It is freed only after every child
                        ' has been visited.
                        If locFilhos <> IntPtr.Zero Then XFree(locFilhos)
                    End Sub
        locVisita(XDefaultRootWindow(locDisplay))
        XCloseDisplay(locDisplay)
        Return locTitulos
    End Function

    ''' <summary>The processes this test's program started that run parPrograma.</summary>
    Private Shared Function Processos(parPrograma As String) As List(Of Integer)
        ' A process counts only if its parent id, read from /proc, equals this test process's id
        ' and its command line contains the program's name.
        Dim locEste As String = CStr(Process.GetCurrentProcess().Id)
        Return Process.GetProcesses().Where(Function(p)
                                                Try
                                                    Dim locEstado = IO.File.ReadAllText("/proc/" & p.Id & "/stat")
                                                    ' The name in parentheses may contain spaces, so the
                                                    ' split starts two characters after the last ')'.
                                                    ' There the state is element 0 and the parent id is
                                                    ' element 1. For example, "123 (a b) S 456 ..."
                                                    ' gives "S", "456".
                                                    Return locEstado.Substring(locEstado.LastIndexOf(")"c) + 2).Split(" "c)(1) = locEste AndAlso
                                                           IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(parPrograma)
                                                Catch
                                                    ' Processes that exit between the listing and the
                                                    ' read, or whose files can't be read, are skipped.
                                                    Return False
                                                End Try
                                            End Function).Select(Function(p) p.Id).ToList()
    End Function

    Private Shared Sub IniciaModulo(parMenu As String, parPrograma As String)
        ' A management-unit row is added before the click. The Finally block deletes it whatever
        ' the outcome.
        Dim locUG As Integer = Telas.Proximo("UnidadeGestoraCM", "cdUnidadeGestora", 9000)
        Telas.Executa("INSERT INTO UnidadeGestoraCM (cdUnidadeGestora, dtVigencia, dsUnidadeGestora, idTipoInstituicao, idSituacao, nrCNPJ) VALUES (@p0, '2024-01-01', 'Teste Modulo prefeitura', 1, 0, 0)", locUG)
        ' The matching processes already running are noted, so that only the ones the click starts
        ' are counted later.
        Dim locAntes = Processos(parPrograma)
        ' The log count for this menu is taken now, so that the final assertion can require
        ' exactly one new row.
        Dim locRegistros As Integer = CInt(Telas.Valor("SELECT COUNT(*) FROM sulib_log WHERE nmmenu = @p0", parMenu))
        Dim locIniciados As New List(Of Integer)
        Try
            Using locMensagens As New Mensagens()
                Telas.Menu(parMenu).PerformClick()
                Programa.ProcessaEventos()
                ' No message box may appear on the way. Leaving the Using stops Mensagens' timer
                ' before the wait below.
                Assert.Empty(locMensagens.Textos)
            End Using
            ' The module comes up as a process of its own and stops at its licence refusal.
            Dim locLimite = Now.AddSeconds(60)
            ' The loop polls every half second, for at most 60 seconds. It stops once a new
            ' process exists and a window titled with the program's name without extension (for
            ' example CMINFORM) is on the display.
            Do
                locIniciados = Processos(parPrograma).Except(locAntes).ToList()
                If locIniciados.Count > 0 AndAlso Titulos().Contains(IO.Path.GetFileNameWithoutExtension(parPrograma)) Then Exit Do
                Threading.Thread.Sleep(500)
            Loop Until Now > locLimite
            ' Exactly one new process must have been started, and it must still be running.
            Assert.Single(locIniciados)
            Assert.Contains(IO.Path.GetFileNameWithoutExtension(parPrograma), Titulos())
            Assert.False(Process.GetProcessById(locIniciados(0)).HasExited)
            ' The click must have added exactly one sulib_log row for this menu.
            Assert.Equal(locRegistros + 1, CInt(Telas.Valor("SELECT COUNT(*) FROM sulib_log WHERE nmmenu = @p0", parMenu)))
        Finally
            ' Started processes are killed even when an assertion fails. The list is still empty
            ' if the failure came before the wait.
            For Each locId In locIniciados
                Process.GetProcessById(locId).Kill()
            Next
            Telas.Executa("DELETE FROM UnidadeGestoraCM WHERE cdUnidadeGestora = @p0", locUG)
        End Try
    End Sub

    <Fact>
    Public Sub InformacoesStartsTheModuleThatStopsAtItsLicence()
        Programa.IniciaSessao()
        Programa.Executa(Sub() IniciaModulo("mnuModuloInformacoes", "CMINFORM.exe"))
    End Sub

    <Fact>
    Public Sub MovimentacaoStartsTheModuleThatStopsAtItsLicence()
        Programa.IniciaSessao()
        Programa.Executa(Sub() IniciaModulo("mnuModuloMovimentacao", "CMMOVTO.exe"))
    End Sub

    <Fact>
    Public Sub CadastrosSaysItsProgramIsNotHere()
        Programa.IniciaSessao()
        ' The only expected message names the missing program. Its path is the application path, a
        ' backslash and the upper-case file name.
        Programa.Executa(Sub() Assert.Equal({"Programa não encontrado: " & SULibrary.modSULIB.supCaminhoAplicacao() & "\CADASTRO.EXE"}, Telas.MensagensDoMenu("mnuModuloGeral")))
    End Sub

    <Fact>
    Public Sub AWarehouseWithoutManagementUnitStopsTheModules()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' The new warehouse gets management unit -1, so the module's check
                             ' finds a warehouse without a unit.
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Modulo sem UG', -1)", locAlmoxarifado)
                             Dim locAntes = Processos("CMINFORM.exe")
                             Try
                                 ' No answers the message box if it offers a choice. A box with
                                 ' only OK is simply closed.
                                 Using locMensagens As New Mensagens(DialogResult.No)
                                     Telas.Menu("mnuModuloInformacoes").PerformClick()
                                     Programa.ProcessaEventos()
                                     Assert.Single(locMensagens.Textos)
                                     ' The single message must begin with the program's warning
                                     ' and name the new warehouse as code-description, for example
                                     ' "42-Teste Modulo sem UG".
                                     Assert.StartsWith("Atenção!" & vbNewLine & "É necessário que cada almoxarifado esteja relacionado a uma Unidade Gestora", locMensagens.Textos(0))
                                     Assert.Contains(locAlmoxarifado & "-Teste Modulo sem UG", locMensagens.Textos(0))
                                 End Using
                                 ' The fixed two-second wait gives any process that might be
                                 ' started time to appear before the check that none is new.
                                 Threading.Thread.Sleep(2000)
                                 Assert.Empty(Processos("CMINFORM.exe").Except(locAntes))
                             Finally
                                 ' The warehouse is removed even when an assertion fails.
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                             End Try
                         End Sub)
    End Sub

End Class
