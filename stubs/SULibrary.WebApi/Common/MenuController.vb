' Stands in for the menu call of SULibrary.WebApi: GET api/Menu/{nmMenu} gives the signed-in user
' (bearer token) the menu of the web client, as the application's CreateMenu makes it.
Imports System.Security.Claims
Imports System.Web.Http

Namespace Global.SULibrary.WebApi.Common

    <Authorize>
    Public Class MenuController
        Inherits ApiController

        <HttpGet>
        Public Function Menu(id As String) As IList(Of MenuModel)
            Dim locIdentidade As ClaimsIdentity = TryCast(User.Identity, ClaimsIdentity)
            Dim locCdUsuario As Integer
            Integer.TryParse(locIdentidade?.FindFirst(Security.AccessTokenProvider.ClaimCdUsuario)?.Value, locCdUsuario)
            Return SULibraryAppBuilderExtensions.Aplicacao.CreateMenu(locCdUsuario, id)
        End Function

    End Class

End Namespace
