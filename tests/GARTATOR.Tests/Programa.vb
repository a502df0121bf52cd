' Drives GARTATOR as its Main does once past the licence check (which always refuses): the
' database from GARTATOR.INI, the system start, the user, the global parameters and mdiPrincipal
' shown with its menu, on the program's UI thread (Programa.Executa, in Telas.vb).
Imports System.Threading
Imports System.Windows.Forms
Imports Torravo.CM

Partial Friend Module Programa

    Private glfIniciado As Boolean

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

End Module
