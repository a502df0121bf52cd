' Stands in for SULibrary.WebApi.ApiGeneration.GeneratedControllerSelector: api/{controller}/...
' goes to the ApiController of that name (e.g. ConsultaTabelasController, MenuController) and,
' when there is none, to the screen controller (an SULibrary.SUControlador, e.g. clrBloqueio) of
' that name among the loaded assemblies, served through GeneratedController.
Imports System.Net.Http
Imports System.Reflection
Imports System.Web.Http
Imports System.Web.Http.Controllers
Imports System.Web.Http.Dispatcher

Namespace Global.SULibrary.WebApi.ApiGeneration

    Public Class GeneratedControllerSelector
        Inherits DefaultHttpControllerSelector

        ''' <summary>Key, in a descriptor's Properties, of the screen controller's type.</summary>
        Public Const PropriedadeControlador As String = "SULibrary.SUControlador"

        Private ReadOnly glfConfiguracao As HttpConfiguration
        Private ReadOnly glfGerados As New Dictionary(Of String, HttpControllerDescriptor)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(configuration As HttpConfiguration)
            MyBase.New(configuration)
            glfConfiguracao = configuration
        End Sub

        Public Overrides Function SelectController(request As HttpRequestMessage) As HttpControllerDescriptor
            Dim locNome As String = GetControllerName(request)
            If Not String.IsNullOrEmpty(locNome) AndAlso Not MyBase.GetControllerMapping().ContainsKey(locNome) Then
                Dim locGerado As HttpControllerDescriptor = Gerado(locNome)
                If locGerado IsNot Nothing Then Return locGerado
            End If
            Return MyBase.SelectController(request)
        End Function

        Private Function Gerado(parNome As String) As HttpControllerDescriptor
            SyncLock glfGerados
                Dim locDescritor As HttpControllerDescriptor = Nothing
                If glfGerados.TryGetValue(parNome, locDescritor) Then Return locDescritor
                Dim locTipo As Type = Nothing
                For Each locAssembly As Assembly In glfConfiguracao.Services.GetAssembliesResolver().GetAssemblies()
                    Dim locTipos() As Type
                    Try
                        locTipos = locAssembly.GetTypes()
                    Catch ex As ReflectionTypeLoadException
                        locTipos = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
                    End Try
                    locTipo = locTipos.FirstOrDefault(Function(t) String.Equals(t.Name, parNome, StringComparison.OrdinalIgnoreCase) AndAlso
                                                                t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(SUControlador).IsAssignableFrom(t))
                    If locTipo IsNot Nothing Then Exit For
                Next
                If locTipo IsNot Nothing Then
                    locDescritor = New HttpControllerDescriptor(glfConfiguracao, locTipo.Name, GetType(GeneratedController))
                    locDescritor.Properties(PropriedadeControlador) = locTipo
                End If
                glfGerados(parNome) = locDescritor
                Return locDescritor
            End SyncLock
        End Function

    End Class

End Namespace
