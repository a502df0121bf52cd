' Stands in for SULibrary.WebApi.ApiGeneration.GeneratedControllerActionSelector: the segment after
' the controller names the action (api/{controller}/{action}), also when the request matched the
' route api/{controller}/{id}; a screen controller's action is the public method of that name,
' run by GeneratedController.Executa.
Imports System.Web.Http
Imports System.Web.Http.Controllers

Namespace Global.SULibrary.WebApi.ApiGeneration

    Public Class GeneratedControllerActionSelector
        Inherits ApiControllerActionSelector

        ''' <summary>Key, in the request's Properties, of the screen controller's method to run.</summary>
        Public Const PropriedadeMetodo As String = "SULibrary.Metodo"

        Public Overrides Function SelectAction(controllerContext As HttpControllerContext) As HttpActionDescriptor
            Dim locValores As IDictionary(Of String, Object) = controllerContext.RouteData.Values
            Dim locDescritor As HttpControllerDescriptor = controllerContext.ControllerDescriptor
            Dim locAcao As Object = Nothing
            If Not locValores.TryGetValue("action", locAcao) Then
                Dim locId As Object = Nothing
                If locValores.TryGetValue("id", locId) AndAlso TypeOf locId Is String AndAlso
                   (locDescritor.Properties.ContainsKey(GeneratedControllerSelector.PropriedadeControlador) OrElse
                    MyBase.GetActionMapping(locDescritor).Contains(CStr(locId))) Then
                    locValores.Remove("id")
                    locValores("action") = locId
                    locAcao = locId
                End If
            End If
            If locDescritor.Properties.ContainsKey(GeneratedControllerSelector.PropriedadeControlador) Then
                controllerContext.Request.Properties(PropriedadeMetodo) = CStr(locAcao)
                Return New ReflectedHttpActionDescriptor(locDescritor, GetType(GeneratedController).GetMethod(NameOf(GeneratedController.Executa)))
            End If
            Return MyBase.SelectAction(controllerContext)
        End Function

    End Class

End Namespace
