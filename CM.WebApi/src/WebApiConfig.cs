/*
 * Registers Web API services and routes: JSON also for text/html, controller and action selection
 * replaced by the library's generated-controller types, and attribute routes followed by two
 * conventional routes.
 */
using SULibrary.WebApi.ApiGeneration;
using System.Web.Http;

namespace CM.WebApi
{
    public static class WebApiConfig
    {
        public static void Register(HttpConfiguration config)
        {
            // Requests that accept text/html still receive JSON.
            config.Formatters.JsonFormatter.SupportedMediaTypes.Add(new System.Net.Http.Headers.MediaTypeHeaderValue("text/html"));
            // The assembly resolver, controller selector and action selector are replaced with
            // library types.
            config.Services.Replace(typeof(System.Web.Http.Dispatcher.IAssembliesResolver), new CustomAssemblyResolver());
            config.Services.Replace(typeof(System.Web.Http.Dispatcher.IHttpControllerSelector), new GeneratedControllerSelector(config));
            config.Services.Replace(typeof(System.Web.Http.Controllers.IHttpActionSelector), new GeneratedControllerActionSelector());
            // Web API configuration and services
            config.MapHttpAttributeRoutes();

            // Routes are matched in the order they are added. A two-segment path such as
            // api/ConsultaTabelas/Consulta matches this route first, with id "Consulta".
            config.Routes.MapHttpRoute(
                name: "DefaultApi",
                routeTemplate: "api/{controller}/{id}",
                defaults: new { id = RouteParameter.Optional }
            );
            // Used for paths that name an action, such as api/{controller}/{action}/{id}, which
            // DefaultApi's pattern does not match.
            config.Routes.MapHttpRoute(
              name: "Routes",
              routeTemplate: "api/{controller}/{action}/{id}",
              defaults: new { id = RouteParameter.Optional }
            );
        }
    }
}
