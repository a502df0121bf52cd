/*
 * Configures Web API when the application starts. It turns on session state for every request and
 * keeps a count of open sessions in application state, which Session_Start raises and Session_End
 * lowers.
 */
using System;
using System.Web;
using System.Web.Http;
using System.Web.SessionState;
using Newtonsoft.Json;

namespace CM.WebApi
{
    public class WebApiApplication : System.Web.HttpApplication
    {
        protected void Application_Start()
        {
            GlobalConfiguration.Configure(new Action<HttpConfiguration>(WebApiConfig.Register));
            // Reference loops are skipped and null properties are left out when serializing JSON.
            GlobalConfiguration.Configuration.Formatters.JsonFormatter.SerializerSettings.ReferenceLoopHandling = ReferenceLoopHandling.Ignore;
            GlobalConfiguration.Configuration.Formatters.JsonFormatter.SerializerSettings.NullValueHandling = NullValueHandling.Ignore;
            // The session counter starts at 0. The casts to int below depend on this entry being
            // present.
            Application.Add("NOF_USER_SESSION", 0);
        }
        public override void Init()
        {
            // The handler is hooked before base.Init so it is in place for every request on this
            // instance.
            PostAuthenticateRequest += MvcApplication_PostAuthenticateRequest;
            base.Init();
        }
        void MvcApplication_PostAuthenticateRequest(object sender, EventArgs e)
        {
            // Marks session state as required for each request after authentication, so Session is
            // available to Web API code.
            HttpContext.Current.SetSessionStateBehavior(SessionStateBehavior.Required);
        }

        void Session_Start(object sender, EventArgs e)
        {
            Application["NOF_USER_SESSION"] = ((int)Application["NOF_USER_SESSION"]) + 1;
        }

        void Session_End(object sender, EventArgs e)
        {
            Application["NOF_USER_SESSION"] = ((int)Application["NOF_USER_SESSION"]) - 1;
            (Session["GeneratedControllerProxy"] as IDisposable)?.Dispose();
            Session.RemoveAll();
            System.GC.Collect();
            System.GC.WaitForPendingFinalizers();
        }
    }
}
