' Stands in for the controllers SULibrary.WebApi generates for the screen controllers
' (SULibrary.SUControlador): api/{clrX}/{evento} runs the public method of that name (an event of
' the screen: mskcdAlmoxarifado_Leave, sbbButtonBar_Grava ...) on the session's instance of clrX
' (created without a form, as the application's start-up does). The call carries the screen's
' control values by name, in the query or in a JSON body ({"mskcdAlmoxarifado": "12",
' "optBloqueio": true}): each ISU* property or field of the instance is a web control
' (ControlesWeb.vb) that takes its value; the method's own parameters are taken by name too. The
' answer: the controls after the event (Controles), the texts of the messages it gave (Mensagens:
' supSMsgBox and friends hand them to the screen instead of showing a box; a question gets its
' default button) and what the method returned (Retorno).
' The instances of a session live in its GeneratedControllerProxy: under ASP.NET in the Session
' ("GeneratedControllerProxy", disposed by the application's Session_End); in the self-host, which
' has no session, in the sign-in's own (its bearer token), kept as ASP.NET keeps a session (until
' 20 minutes after its last call) and then disposed as Session_End does.
Imports System.Net
Imports System.Net.Http
Imports System.Reflection
Imports System.Security.Claims
Imports System.Web
Imports System.Web.Http
Imports Newtonsoft.Json.Linq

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

            Dim locValores As Dictionary(Of String, JToken) = Valores()
            Dim locProxy As GeneratedControllerProxy = Proxy()
            ' One call of a session at a time, as ASP.NET runs the calls of a session.
            SyncLock locProxy
                Dim locUsuario As Claim = TryCast(User, ClaimsPrincipal)?.FindFirst(Security.AccessTokenProvider.ClaimCdUsuario)
                If locUsuario IsNot Nothing Then modSULIB.glbCdUsuario = CInt(locUsuario.Value)
                Dim locTela As TelaWeb = locProxy.Tela(locTipo)
                locTela.Mensagens.Clear()
                locTela.DefineValores(locValores)
                Dim locArgumentos As Object() = locMetodo.GetParameters().Select(Function(p) Argumento(p, locValores)).ToArray()
                modSULIB.glbTelaWeb = locTela
                Try
                    Dim locRetorno As Object = locMetodo.Invoke(locTela.Controlador, locArgumentos)
                    Return Request.CreateResponse(HttpStatusCode.OK, locTela.Resposta(locRetorno))
                Catch ex As TargetInvocationException
                    Return Request.CreateErrorResponse(HttpStatusCode.InternalServerError, ex.InnerException.Message)
                Finally
                    modSULIB.glbTelaWeb = Nothing
                End Try
            End SyncLock
        End Function

        ''' <summary>The call's values by name: the query's, then a JSON body's.</summary>
        Private Function Valores() As Dictionary(Of String, JToken)
            Dim locValores As New Dictionary(Of String, JToken)(StringComparer.OrdinalIgnoreCase)
            For Each locPar As KeyValuePair(Of String, String) In Request.GetQueryNameValuePairs()
                If Not locValores.ContainsKey(locPar.Key) Then locValores.Add(locPar.Key, New JValue(locPar.Value))
            Next
            Dim locCorpo As String = If(Request.Content Is Nothing, "", Request.Content.ReadAsStringAsync().Result)
            If locCorpo.TrimStart().StartsWith("{") Then
                For Each locPar As JProperty In JObject.Parse(locCorpo).Properties()
                    locValores(locPar.Name) = locPar.Value
                Next
            End If
            Return locValores
        End Function

        ''' <summary>The session's screen controllers: ASP.NET's Session, else the self-host's session of this sign-in.</summary>
        Private Function Proxy() As GeneratedControllerProxy
            Dim locContexto As Object = Nothing
            Request.Properties.TryGetValue("MS_HttpContext", locContexto)
            Dim locSessao As HttpSessionStateBase = TryCast(locContexto, HttpContextBase)?.Session
            If locSessao IsNot Nothing Then
                Dim locProxy As GeneratedControllerProxy = TryCast(locSessao("GeneratedControllerProxy"), GeneratedControllerProxy)
                If locProxy Is Nothing Then
                    locProxy = New GeneratedControllerProxy()
                    locSessao("GeneratedControllerProxy") = locProxy
                End If
                Return locProxy
            End If
            Return SessoesWeb.Proxy(Request.Headers.Authorization.Parameter)
        End Function

        Private Shared Function Argumento(parParametro As ParameterInfo, parValores As Dictionary(Of String, JToken)) As Object
            Dim locTipo As Type = If(parParametro.ParameterType.IsByRef, parParametro.ParameterType.GetElementType(), parParametro.ParameterType)
            Dim locValor As JToken = Nothing
            If parValores.TryGetValue(parParametro.Name, locValor) Then Return locValor.ToObject(locTipo)
            If parParametro.HasDefaultValue Then Return parParametro.DefaultValue
            Return If(locTipo.IsValueType, Activator.CreateInstance(locTipo), Nothing)
        End Function

    End Class

    ''' <summary>The screen controllers of a session, one per type, each with its web controls.</summary>
    Public Class GeneratedControllerProxy
        Implements IDisposable

        Private ReadOnly glfTelas As New Dictionary(Of Type, TelaWeb)

        Public Function Tela(parTipo As Type) As TelaWeb
            SyncLock glfTelas
                Dim locTela As TelaWeb = Nothing
                If Not glfTelas.TryGetValue(parTipo, locTela) Then
                    locTela = New TelaWeb(parTipo)
                    glfTelas.Add(parTipo, locTela)
                End If
                Return locTela
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock glfTelas
                For Each locTela As TelaWeb In glfTelas.Values
                    TryCast(locTela.Controlador, IDisposable)?.Dispose()
                Next
                glfTelas.Clear()
            End SyncLock
        End Sub

    End Class

    ''' <summary>A screen on the web: its controller, the web controls given to it and the messages of the event running.</summary>
    Public Class TelaWeb
        Implements ISUTelaWeb

        Private Shared ReadOnly glfTiposControle As Type() = {GetType(MascaraWeb), GetType(OpcaoWeb), GetType(RotuloWeb), GetType(BarraBotoesWeb), GetType(GradeWeb)}

        Public ReadOnly Property Controlador As SUControlador
        Public ReadOnly Property Controles As New Dictionary(Of String, ControleWeb)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Property Mensagens As New List(Of String)

        Public Sub New(parTipo As Type)
            Controlador = DirectCast(Activator.CreateInstance(parTipo, New Object() {Nothing}), SUControlador)
            For Each locPropriedade As PropertyInfo In parTipo.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                Dim locControle As ControleWeb = If(locPropriedade.CanWrite AndAlso locPropriedade.GetIndexParameters().Length = 0, Controle(locPropriedade.PropertyType, locPropriedade.Name), Nothing)
                If locControle IsNot Nothing Then locPropriedade.SetValue(Controlador, locControle)
            Next
            For Each locCampo As FieldInfo In parTipo.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                Dim locControle As ControleWeb = Controle(locCampo.FieldType, locCampo.Name)
                If locControle IsNot Nothing Then locCampo.SetValue(Controlador, locControle)
            Next
            Dim locOpcoes As List(Of OpcaoWeb) = Controles.Values.OfType(Of OpcaoWeb)().ToList()
            locOpcoes.ForEach(Sub(o) o.Grupo = locOpcoes)
        End Sub

        ''' <summary>A web control of the ISU* type parTipo, named parNome (Nothing for other types).</summary>
        Private Function Controle(parTipo As Type, parNome As String) As ControleWeb
            If Not parTipo.IsInterface OrElse parTipo.Namespace <> "SUControls" Then Return Nothing
            Dim locTipo As Type = glfTiposControle.FirstOrDefault(Function(t) parTipo.IsAssignableFrom(t))
            If locTipo Is Nothing Then Return Nothing
            Dim locControle As ControleWeb = DirectCast(Activator.CreateInstance(locTipo), ControleWeb)
            locControle.Name = parNome
            Controles.Add(parNome, locControle)
            Return locControle
        End Function

        Public Sub DefineValores(parValores As Dictionary(Of String, JToken))
            For Each locValor As KeyValuePair(Of String, JToken) In parValores
                Dim locControle As ControleWeb = Nothing
                If Controles.TryGetValue(locValor.Key, locControle) Then locControle.DefineValor(locValor.Value)
            Next
        End Sub

        Public Function Resposta(parRetorno As Object) As Object
            Dim locControles As Dictionary(Of String, Object) = Controles.ToDictionary(Function(c) c.Key, Function(c) c.Value.Estado())
            Return New With {.Controles = locControles, .Mensagens = Mensagens.ToList(), .Retorno = parRetorno}
        End Function

        Public Function Mensagem(parMensagem As String, parEstilo As Integer, parPadrao As Integer) As MsgBoxResult Implements ISUTelaWeb.Mensagem
            Mensagens.Add(parMensagem)
            Dim locBotoes As MsgBoxResult()
            Select Case parEstilo And 7
                Case MsgBoxStyle.OkCancel : locBotoes = {MsgBoxResult.Ok, MsgBoxResult.Cancel}
                Case MsgBoxStyle.AbortRetryIgnore : locBotoes = {MsgBoxResult.Abort, MsgBoxResult.Retry, MsgBoxResult.Ignore}
                Case MsgBoxStyle.YesNoCancel : locBotoes = {MsgBoxResult.Yes, MsgBoxResult.No, MsgBoxResult.Cancel}
                Case MsgBoxStyle.YesNo : locBotoes = {MsgBoxResult.Yes, MsgBoxResult.No}
                Case MsgBoxStyle.RetryCancel : locBotoes = {MsgBoxResult.Retry, MsgBoxResult.Cancel}
                Case Else : locBotoes = {MsgBoxResult.Ok}
            End Select
            Dim locPadrao As Integer = If(parPadrao > 0, parPadrao, (parEstilo And &H300) \ &H100)
            Return locBotoes(Math.Min(locPadrao, locBotoes.Length - 1))
        End Function

        ''' <summary>As the Limpa of the screen's button bar: runs the controller's handler of it ({bar}_Limpa).</summary>
        Public Sub LimpaForm() Implements ISUTelaWeb.LimpaForm
            Dim locBarra As ControleWeb = Controles.Values.FirstOrDefault(Function(c) TypeOf c Is BarraBotoesWeb)
            If locBarra Is Nothing Then Exit Sub
            Dim locMetodo As MethodInfo = Controlador.GetType().GetMethod(locBarra.Name & "_Limpa", BindingFlags.Public Or BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing)
            If locMetodo Is Nothing Then Exit Sub
            Try
                locMetodo.Invoke(Controlador, Nothing)
            Catch ex As TargetInvocationException
                Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' The sessions of the self-host (it has no ASP.NET session): one a sign-in, by its bearer token,
    ''' ended as ASP.NET ends a session (its time-out, 20 minutes by default, after the last call),
    ''' its screen controllers then disposed as WebApiApplication's Session_End does.
    ''' </summary>
    Friend Module SessoesWeb

        Private ReadOnly glfTempoLimite As TimeSpan = TimeSpan.FromMinutes(20)
        Private ReadOnly glfSessoes As New Dictionary(Of String, Sessao)
        Private ReadOnly glfRelogio As New Threading.Timer(AddressOf EncerraSessoes, Nothing, 60000, 60000)

        Private Class Sessao
            Public ReadOnly Proxy As New GeneratedControllerProxy()
            Public UltimaChamada As DateTime
        End Class

        Public Function Proxy(parChave As String) As GeneratedControllerProxy
            SyncLock glfSessoes
                Dim locSessao As Sessao = Nothing
                If Not glfSessoes.TryGetValue(parChave, locSessao) Then
                    locSessao = New Sessao()
                    glfSessoes.Add(parChave, locSessao)
                End If
                locSessao.UltimaChamada = DateTime.UtcNow
                Return locSessao.Proxy
            End SyncLock
        End Function

        Private Sub EncerraSessoes(parEstado As Object)
            Dim locFim As List(Of KeyValuePair(Of String, Sessao))
            SyncLock glfSessoes
                locFim = glfSessoes.Where(Function(s) DateTime.UtcNow - s.Value.UltimaChamada > glfTempoLimite).ToList()
                For Each locSessao As KeyValuePair(Of String, Sessao) In locFim
                    glfSessoes.Remove(locSessao.Key)
                Next
            End SyncLock
            For Each locSessao As KeyValuePair(Of String, Sessao) In locFim
                SyncLock locSessao.Value.Proxy
                    locSessao.Value.Proxy.Dispose()
                End SyncLock
            Next
        End Sub

    End Module

End Namespace
