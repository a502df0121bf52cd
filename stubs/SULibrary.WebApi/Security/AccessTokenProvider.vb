' Stands in for SULibrary.WebApi.Security.AccessTokenProvider, the sign-in of the web API (the
' OAuth token endpoint, grant_type=password): a plain stand-in that checks the user name and
' password against the users table (Usuario: nmUsuario, dsSenha; stubs/SULibrary.sql), around the
' application's BeforeLogon/AfterLogon. The token carries the user's name and code (claim cdUsuario).
Imports System.Security.Claims
Imports System.Threading.Tasks
Imports Microsoft.Owin.Security.OAuth
Imports VBLibrary

Namespace Global.SULibrary.WebApi.Security

    Public Class AccessTokenProvider
        Inherits OAuthAuthorizationServerProvider

        ''' <summary>Name of the claim that carries the user's code.</summary>
        Public Const ClaimCdUsuario As String = "cdUsuario"

        Public Overrides Function ValidateClientAuthentication(context As OAuthValidateClientAuthenticationContext) As Task
            ' No client applications are registered: any client may ask for a token.
            context.Validated()
            Return Task.FromResult(0)
        End Function

        Public Overrides Function GrantResourceOwnerCredentials(context As OAuthGrantResourceOwnerCredentialsContext) As Task
            Dim locAplicacao As ISULibraryApplication = SULibraryAppBuilderExtensions.Aplicacao
            If locAplicacao IsNot Nothing AndAlso Not locAplicacao.BeforeLogon() Then
                context.SetError("invalid_grant", "Acesso não permitido.")
                Return Task.FromResult(0)
            End If
            Dim locUsuario As DAORecordset = Nothing
            If Not modSUSQL.supCreateRecordsetParametros("SELECT cdUsuario, nmUsuario FROM Usuario WHERE nmUsuario = @p0 AND dsSenha = @p1",
                                                        locUsuario, If(context.UserName, ""), If(context.Password, "")) OrElse locUsuario.EOF Then
                context.SetError("invalid_grant", "Usuário ou senha inválidos.")
                Return Task.FromResult(0)
            End If
            modSULIB.glbCdUsuario = CInt(locUsuario("cdUsuario").Value)
            modSULIB.glbInformouSenha = True
            If locAplicacao IsNot Nothing AndAlso Not locAplicacao.AfterLogon() Then
                context.SetError("invalid_grant", "Acesso não permitido.")
                Return Task.FromResult(0)
            End If
            Dim locIdentidade As New ClaimsIdentity(context.Options.AuthenticationType)
            locIdentidade.AddClaim(New Claim(ClaimTypes.Name, CStr(locUsuario("nmUsuario").Value)))
            locIdentidade.AddClaim(New Claim(ClaimCdUsuario, CStr(modSULIB.glbCdUsuario)))
            context.Validated(locIdentidade)
            Return Task.FromResult(0)
        End Function

    End Class

End Namespace
