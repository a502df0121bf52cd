' Stands in for SULibrary.WebApi's OWIN start-up (app.UseSULibrary(Of T)()): opens the system's
' database (the INI named by the appSettings "ArquivoINI"/"SecaoINI" of the host's configuration,
' as the programs do with supAbreBancoDadosODBC), creates the application object T and runs its
' Initialize and UpdateDataBase. The object is then used by the sign-in (AccessTokenProvider:
' BeforeLogon/AfterLogon) and by the menu call (MenuController: CreateMenu).
Imports System.Configuration
Imports System.Runtime.CompilerServices
Imports Owin

Namespace Global.SULibrary.WebApi

    Public Module SULibraryAppBuilderExtensions

        ''' <summary>The web application started by UseSULibrary.</summary>
        Public Property Aplicacao As ISULibraryApplication

        <Extension>
        Public Function UseSULibrary(Of T As {ISULibraryApplication, New})(app As IAppBuilder) As IAppBuilder
            Dim locINI As String = If(ConfigurationManager.AppSettings("ArquivoINI"), "")
            Dim locSecao As String = If(ConfigurationManager.AppSettings("SecaoINI"), "ODBC32")
            If Not modSUSQL.supAbreBancoDadosODBC(locINI, locSecao) Then
                Throw New InvalidOperationException("Não foi possível abrir o banco de dados (" & locINI & ", " & locSecao & ").")
            End If
            Dim locAplicacao As New T()
            If Not locAplicacao.Initialize() OrElse Not locAplicacao.UpdateDataBase() Then
                Throw New InvalidOperationException("A aplicação não pôde ser inicializada.")
            End If
            Aplicacao = locAplicacao
            Return app
        End Function

    End Module

End Namespace
