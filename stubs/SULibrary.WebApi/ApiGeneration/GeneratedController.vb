' Stands in for the controllers SULibrary.WebApi generates for the screen controllers
' (SULibrary.SUControlador): api/{clrX}/{metodo}?par=valor runs the public method of that name on
' the session's instance of clrX (created without a form, as the application's start-up does) with
' the query's values as its arguments, and gives back what it returns. The instances of a session
' live in its GeneratedControllerProxy (Session "GeneratedControllerProxy", disposed when the
' session ends); without a session (self-host) they live for the request.
Imports System.Net
Imports System.Net.Http
Imports System.Reflection
Imports System.Web
Imports System.Web.Http

Namespace Global.SULibrary.WebApi.ApiGeneration

    <Authorize>
    Public Class GeneratedController
        Inherits ApiController

        <HttpGet, HttpPost>
        Public Function Executa() As HttpResponseMessage
            Dim locTipo As Type = CType(ControllerContext.ControllerDescriptor.Properties(GeneratedControllerSelector.PropriedadeControlador), Type)
            Dim locNome As String = CStr(Request.Properties(GeneratedControllerActionSelector.PropriedadeMetodo))
            Dim locMetodo As MethodInfo = If(String.IsNullOrEmpty(locNome), Nothing,
                locTipo.GetMethods(BindingFlags.Public Or BindingFlags.Instance).FirstOrDefault(Function(m) String.Equals(m.Name, locNome, StringComparison.OrdinalIgnoreCase)))
            If locMetodo Is Nothing Then Return Request.CreateErrorResponse(HttpStatusCode.NotFound, "Ação não encontrada: " & locTipo.Name & "." & locNome)

            Dim locContexto As Object = Nothing
            Request.Properties.TryGetValue("MS_HttpContext", locContexto)
            Dim locSessao As HttpSessionStateBase = TryCast(locContexto, HttpContextBase)?.Session
            Dim locProxy As GeneratedControllerProxy = If(locSessao IsNot Nothing, TryCast(locSessao("GeneratedControllerProxy"), GeneratedControllerProxy), Nothing)
            If locProxy Is Nothing Then
                locProxy = New GeneratedControllerProxy()
                If locSessao IsNot Nothing Then locSessao("GeneratedControllerProxy") = locProxy Else Request.RegisterForDispose(locProxy)
            End If

            Dim locValores As Dictionary(Of String, String) = Request.GetQueryNameValuePairs().GroupBy(Function(p) p.Key, StringComparer.OrdinalIgnoreCase).ToDictionary(Function(g) g.Key, Function(g) g.First().Value, StringComparer.OrdinalIgnoreCase)
            Dim locArgumentos As Object() = locMetodo.GetParameters().Select(Function(p) Argumento(p, locValores)).ToArray()
            Try
                Dim locRetorno As Object = locMetodo.Invoke(locProxy.Instancia(locTipo), locArgumentos)
                Return Request.CreateResponse(HttpStatusCode.OK, locRetorno)
            Catch ex As TargetInvocationException
                Return Request.CreateErrorResponse(HttpStatusCode.InternalServerError, ex.InnerException.Message)
            End Try
        End Function

        Private Shared Function Argumento(parParametro As ParameterInfo, parValores As Dictionary(Of String, String)) As Object
            Dim locTipo As Type = If(parParametro.ParameterType.IsByRef, parParametro.ParameterType.GetElementType(), parParametro.ParameterType)
            Dim locTexto As String = Nothing
            If parValores.TryGetValue(parParametro.Name, locTexto) Then Return Convert.ChangeType(locTexto, locTipo, System.Globalization.CultureInfo.InvariantCulture)
            If parParametro.HasDefaultValue Then Return parParametro.DefaultValue
            Return If(locTipo.IsValueType, Activator.CreateInstance(locTipo), Nothing)
        End Function

    End Class

    ''' <summary>The screen controllers of a session, one per type.</summary>
    Public Class GeneratedControllerProxy
        Implements IDisposable

        Private ReadOnly glfInstancias As New Dictionary(Of Type, SUControlador)

        Public Function Instancia(parTipo As Type) As SUControlador
            SyncLock glfInstancias
                Dim locInstancia As SUControlador = Nothing
                If Not glfInstancias.TryGetValue(parTipo, locInstancia) Then
                    locInstancia = DirectCast(Activator.CreateInstance(parTipo, New Object() {Nothing}), SUControlador)
                    glfInstancias.Add(parTipo, locInstancia)
                End If
                Return locInstancia
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock glfInstancias
                For Each locInstancia As Object In glfInstancias.Values
                    TryCast(locInstancia, IDisposable)?.Dispose()
                Next
                glfInstancias.Clear()
            End SyncLock
        End Sub

    End Class

End Namespace
