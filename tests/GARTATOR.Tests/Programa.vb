' Drives GARTATOR as its Main does once past the licence check (which always refuses): the
' database from GARTATOR.INI, the system start, the user, the global parameters and mdiPrincipal
' shown with its menu. The program's default forms (My.Forms) belong to the thread that creates
' them, so all its screens run on one UI thread of their own, with a message loop.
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

    ''' <summary>What modGARTATOR.Main does up to the licence check and after it, once.</summary>
    Friend Sub IniciaSessao()
        Executa(Sub()
                    If glfIniciado Then Return

                    If Not Torravo.CM.modRotinas.glbRotinas.Inicializa([AS].Comum.clsSistema.SistemaCM.IdentificadorSistema, [AS].Comum.clsVersaoSistema.Sistema) Then Throw New Exception("glbRotinas.Inicializa falhou.")
                    If Not SULibrary.modSUSQL.supAbreBancoDadosODBC("GARTATOR.INI", "ODBC32") Then Throw New Exception("GARTATOR.INI: o banco de dados não abriu.")
                    SULibrary.modSUSQL.glbDataBaseODBC.QueryTimeout = 0

                    Dim locInicializacao As New clsInicializacao()
                    If Not locInicializacao.InicializarSistema([AS].Comum.clsSistema.SistemaCM.IdentificadorSistema, True) Then Throw New Exception("InicializarSistema falhou.")

                    ' Behind the licence check: the entity's country and state (Main asks for them
                    ' when missing), the user and the main window with its menu.
                    If CM.Comum.modCMLIB.glbcdPais = 0 OrElse [AS].Comum.modXLIB.glbcdUF = 0 Then
                        [AS].Comum.modXLIB.funGravaParametro("cdPais", 1)
                        [AS].Comum.modXLIB.funGravaParametro("cdUF", 35)
                        If Not CM.Comum.modCMLIB.fugCarregaParametrosGlobais() Then Throw New Exception("Parâmetros globais não carregados.")
                    End If

                    SULibrary.modSULIB.glbCdUsuario = [AS].Comum.modXLIB.RetornaPrimeiroUsuarioDisponivel()

                    Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                    locMdi.Enabled = False
                    locMdi.Show(0, Nothing)
                    Torravo.CM.modRotinas.glbGenericas.MDI = locMdi
                    If Not SULibrary.modSULIB.supAutenticacao() Then Throw New Exception("Autenticação recusada.")
                    locMdi.Enabled = True
                    locInicializacao.AjustaMenuPorClientePrincipal(locMdi, Nothing)
                    ProcessaEventos()

                    glfIniciado = True
                End Sub)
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
