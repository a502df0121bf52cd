/*
 * Sets up the OWIN pipeline: CORS, the hosting library with this app's Initialization, then an
 * OAuth token server and bearer-token checks.
 */
using Microsoft.Owin;
using Microsoft.Owin.Cors;
using Microsoft.Owin.Security.OAuth;
using Owin;
using SULibrary;
using SULibrary.WebApi;
using SULibrary.WebApi.Security;
using System;
using System.Configuration;
using System.Web.Http;

namespace CM.WebApi
{
    public class Startup
    {
        public void Configuration(IAppBuilder app)
        {
            // Four objects are built with a null argument and are not kept.
            new Torravo.CM.clrComissaoInventario(null);
            new Torravo.CM.clrConsultaMaterialExclusivo1(null);
            new Torravo.CM.clrBloqueio(null);
            new Torravo.CM.clrDadosEstorno(null);
            // OWIN runs middleware in the order it is added, so CORS handling comes before the
            // library and authentication.
            app.UseCors(CorsOptions.AllowAll);
            app.UseSULibrary<CM.WebApi.App_Start.Initialization>();
            ActiveTokenAcess(app);
        }

        private void ActiveTokenAcess(IAppBuilder app)
        {

            // Tokens are issued only over HTTPS at /api/token by AccessTokenProvider and expire
            // after 12 hours.
            var OAuthServerOption = new OAuthAuthorizationServerOptions
            {
                AllowInsecureHttp = false,

                TokenEndpointPath = new Microsoft.Owin.PathString("/api/token"),

                AccessTokenExpireTimeSpan = TimeSpan.FromHours(12),

                Provider = new AccessTokenProvider()
            };

            app.UseOAuthAuthorizationServer(OAuthServerOption);

            // Reads the bearer token on later requests, so calls made after the token request can
            // be authenticated.
            app.UseOAuthBearerAuthentication(new OAuthBearerAuthenticationOptions());
        }
    }
}
