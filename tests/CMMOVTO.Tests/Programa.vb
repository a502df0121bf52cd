' Drives CMMOVTO as its Main (modCMMOVTO.Main) does once past the licence check (which always
' refuses) and the manager check: the database of GARTATOR.INI, the system start, the user, the
' global parameters and mdiPrincipal shown with its menu adjusted to the client, on the program's
' UI thread (Programa.Executa, in GARTATOR.Tests' Telas.vb).
Imports System.Threading
Imports System.Windows.Forms
Imports Torravo.CM

Partial Friend Module Programa

    Private glfIniciado As Boolean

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
