' Drives CMMOVTO as its Main (modCMMOVTO.Main) does once past the licence check (which always
' refuses) and the manager check: the database of GARTATOR.INI, the system start, the user, the
' global parameters and mdiPrincipal shown with its menu adjusted to the client. The program's
' default forms (My.Forms) belong to the thread that creates them, so all its screens run on one
' UI thread of their own, with a message loop.
Imports System.Threading
Imports System.Windows.Forms
Imports Torravo.CM

Friend Module Programa

    Private glfThread As Thread
    Private glfInvocador As Form
    Private ReadOnly glfPronto As New ManualResetEventSlim(False)
    Private glfIniciado As Boolean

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

    ''' <summary>Starts the session (IniciaSessao) and runs parAcao on the program's UI thread with a new Cadastros, whose rows are removed after.</summary>
    Friend Sub ComCadastros(parAcao As Action(Of Cadastros))
        IniciaSessao()
        Executa(Sub()
                    Using locCadastros As New Cadastros()
                        parAcao(locCadastros)
                    End Using
                End Sub)
    End Sub

    ''' <summary>What modCMMOVTO.Main does before the licence check and after it, once.</summary>
    Friend Sub IniciaSessao()
        Executa(Sub()
                    If glfIniciado Then Return

                    If Not Torravo.CM.modRotinas.glbRotinas.Inicializa("GartaTor", [AS].Comum.clsVersaoSistema.Sistema) Then Throw New Exception("glbRotinas.Inicializa falhou.")
                    If Not SULibrary.modSUSQL.supAbreBancoDadosODBC("GARTATOR.INI", "ODBC32") Then Throw New Exception("GARTATOR.INI: o banco de dados não abriu.")
                    SULibrary.modSUSQL.glbDataBaseODBC.QueryTimeout = 0

                    Dim locInicializacao As New clsInicializacao()
                    If Not locInicializacao.InicializarSistema("GartaTor", True) Then Throw New Exception("InicializarSistema falhou.")

                    ' Behind the licence check: the entity's country and state, the user and the
                    ' main window with its menu.
                    If CM.Comum.modCMLIB.glbcdPais = 0 OrElse [AS].Comum.modXLIB.glbcdUF = 0 Then
                        [AS].Comum.modXLIB.funGravaParametro("cdPais", 1)
                        [AS].Comum.modXLIB.funGravaParametro("cdUF", 35)
                        If Not CM.Comum.modCMLIB.fugCarregaParametrosGlobais() Then Throw New Exception("Parâmetros globais não carregados.")
                    End If
                    SULibrary.modSULIB.glbCdUsuario = [AS].Comum.modXLIB.RetornaPrimeiroUsuarioDisponivel()

                    Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                    locMdi.Show()
                    Torravo.CM.modRotinas.glbGenericas.MDI = locMdi
                    locInicializacao.AjustaMenuPorClienteMovimento(locMdi)
                    locMdi.Atualiza_StatusBar()
                    ProcessaEventos()

                    glfIniciado = True
                End Sub)
    End Sub

End Module
