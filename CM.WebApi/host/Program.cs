// The web API's host: a short OWIN self-host (Microsoft.Owin.Hosting on HttpListener) bound to
// 127.0.0.1, doing the ASP.NET host's part: Web API configured by WebApiConfig.Register with the
// JSON settings of WebApiApplication.Application_Start, behind the OWIN Startup (CORS, the
// library's start-up, the token endpoint and bearer tokens). Like a site bound to http and https,
// it listens on both; the token is given over https only. Mono's HttpListener reads the https
// port's certificate from ~/.config/.mono/httplistener/<https port>.cer and .pvk.
// Usage: mono CM.WebApi.Host.exe [port] [https port]   (default 8080 and 8443)
using System;
using System.Threading;
using System.Web.Http;
using System.Web.Security;
using Microsoft.Owin.Hosting;
using Microsoft.Owin.Security.DataProtection;
using Newtonsoft.Json;
using Owin;

namespace CM.WebApi.Host
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            var opcoes = new StartOptions("http://127.0.0.1:" + (args.Length > 0 ? args[0] : "8080") + "/");
            opcoes.Urls.Add("https://127.0.0.1:" + (args.Length > 1 ? args[1] : "8443") + "/");
            using (WebApp.Start(opcoes, Configuration))
            {
                Console.WriteLine("CM.WebApi: " + string.Join(" ", opcoes.Urls));
                Thread.Sleep(Timeout.Infinite);
            }
        }

        private static void Configuration(IAppBuilder app)
        {
            var config = new HttpConfiguration();
            WebApiConfig.Register(config);
            config.Formatters.JsonFormatter.SerializerSettings.ReferenceLoopHandling = ReferenceLoopHandling.Ignore;
            config.Formatters.JsonFormatter.SerializerSettings.NullValueHandling = NullValueHandling.Ignore;
            app.SetDataProtectionProvider(new MachineKeyProtectionProvider());
            new Startup().Configuration(app);
            app.UseWebApi(config);
        }

        // The tokens are protected as the ASP.NET host protects them (MachineKey): Katana's
        // self-host default, DPAPI, is not in Mono.
        private sealed class MachineKeyProtectionProvider : IDataProtectionProvider, IDataProtector
        {
            private readonly string[] purposes;
            public MachineKeyProtectionProvider(params string[] purposes) { this.purposes = purposes; }
            public IDataProtector Create(params string[] purposes) { return new MachineKeyProtectionProvider(purposes); }
            public byte[] Protect(byte[] userData) { return MachineKey.Protect(userData, purposes); }
            public byte[] Unprotect(byte[] protectedData) { return MachineKey.Unprotect(protectedData, purposes); }
        }
    }
}
