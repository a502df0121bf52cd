// Starts the web API's host (out/web/CM.WebApi.Host.exe under Mono) on two free ports of 127.0.0.1,
// http and https (with a certificate of its own made by Mono's makecert, which the client trusts),
// with rows of its own in the database: a user, three almoxarifados (the user may see the first
// two: PermissaoAlmoxarifado), and the entity's state (UF RJ,
// not integrated with the asset system) that the menu depends on. Everything is put back at the end.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Net.Sockets;
using System.Threading;
using Newtonsoft.Json.Linq;
using Npgsql;

namespace CM.WebApi.Tests
{
    public sealed class WebApiHost : IDisposable
    {
        public const string Usuario = "teste.web";
        public const string Senha = "senha.web";
        public const int CdUsuario = 990001;
        public static readonly int[] Almoxarifados = { 32101, 32102 };
        public const int AlmoxarifadoSemPermissao = 32103;

        // The database GARTATOR.INI names, as the host reads it.
        private static readonly string Conexao = "Host=127.0.0.1;Port=5432;Username=cm;Password=cm;Database=" +
            File.ReadLines(Path.Combine(PastaRaiz(), "GARTATOR", "src", "GARTATOR.INI")).First(l => l.StartsWith("DATABASE=")).Substring(9).Trim();
        private static readonly string[] Parametros = { "UF", "inIntegradoAF" };
        private readonly Dictionary<string, string> parametrosAnteriores = new Dictionary<string, string>();
        private readonly Process host;
        private readonly string configuracao = Path.Combine(Path.GetTempPath(), "cm-webapi-" + Guid.NewGuid().ToString("N"));

        /// <summary>The client over https; <see cref="Http"/> is the same host over plain http.</summary>
        public HttpClient Client { get; }
        public HttpClient Http { get; }

        public WebApiHost()
        {
            using (var db = Abre())
            {
                Executa(db, "DELETE FROM Usuario WHERE cdUsuario = @p0", CdUsuario);
                Executa(db, "INSERT INTO Usuario (cdUsuario, nmUsuario, nmCompletoUsuario, dsSenha) VALUES (@p0, @p1, 'Usuário de teste da API', @p2)", CdUsuario, Usuario, Senha);
                ApagaAlmoxarifados(db);
                foreach (var cd in Almoxarifados.Concat(new[] { AlmoxarifadoSemPermissao }))
                    Executa(db, "INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", cd, "ALMOXARIFADO DE TESTE " + cd);
                foreach (var cd in Almoxarifados)
                    Executa(db, "INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", CdUsuario, cd);
                foreach (var chave in Parametros)
                {
                    using (var cmd = new NpgsqlCommand("SELECT dsValor FROM ParametrosGerais WHERE dsChave = @p0", db))
                    {
                        cmd.Parameters.AddWithValue("p0", chave);
                        var valor = cmd.ExecuteScalar();
                        if (valor != null) parametrosAnteriores[chave] = valor as string;
                    }
                }
                GravaParametro(db, "UF", "RJ");
                GravaParametro(db, "inIntegradoAF", "0");
            }

            var pasta = Path.Combine(PastaRaiz(), "out", "web");
            var porta = PortaLivre();
            var portaHttps = PortaLivre();
            // Mono's HttpListener reads the https port's certificate from $XDG_CONFIG_HOME/.mono/httplistener.
            var certificados = Directory.CreateDirectory(Path.Combine(configuracao, ".mono", "httplistener")).FullName;
            var certificado = Path.Combine(certificados, portaHttps + ".cer");
            var chavePrivada = Path.Combine(certificados, portaHttps + ".pvk");
            // Mono's TLS drops the handshake when one of the key's private numbers begins with a zero
            // byte (the last bytes of p, q, dp, dq, iq and d in the PVK file of a 1024-bit key): that key is made
            // again (makecert would take the key of the file it finds).
            do
            {
                File.Delete(chavePrivada);
                Process.Start(new ProcessStartInfo("makecert", "-r -n CN=127.0.0.1 -sv " + chavePrivada + " " + certificado) { UseShellExecute = false, RedirectStandardOutput = true }).WaitForExit();
            }
            while (new[] { 235, 299, 363, 427, 491, 619 }.Any(o => File.ReadAllBytes(chavePrivada)[o] == 0));
            var inicio = new ProcessStartInfo("mono", "CM.WebApi.Host.exe " + porta + " " + portaHttps) { WorkingDirectory = pasta, UseShellExecute = false };
            inicio.EnvironmentVariables["MONO_IOMAP"] = "all";
            inicio.EnvironmentVariables["XDG_CONFIG_HOME"] = configuracao;
            // A server shows no windows: a message of the libraries becomes an error of the request.
            inicio.EnvironmentVariables.Remove("DISPLAY");
            host = Process.Start(inicio);
            var bytesCertificado = File.ReadAllBytes(certificado);
            var https = new HttpClientHandler { ServerCertificateCustomValidationCallback = (pedido, cert, cadeia, erros) => cert.GetRawCertData().SequenceEqual(bytesCertificado) };
            Client = new HttpClient(https) { BaseAddress = new Uri("https://127.0.0.1:" + portaHttps + "/"), Timeout = TimeSpan.FromSeconds(60) };
            Http = new HttpClient { BaseAddress = new Uri("http://127.0.0.1:" + porta + "/"), Timeout = TimeSpan.FromSeconds(60) };
            // Ready when it answers (the menu without a token: 401).
            for (var i = 0; ; i++)
            {
                try
                {
                    Client.GetAsync("api/Menu/CM").Result.Dispose();
                    break;
                }
                catch (AggregateException) when (i < 120 && !host.HasExited)
                {
                    Thread.Sleep(500);
                }
            }
        }

        /// <summary>Signs in as a client does (grant_type=password); the token endpoint's answer.</summary>
        public HttpResponseMessage PedeToken(string usuario, string senha, HttpClient cliente = null)
        {
            var corpo = new FormUrlEncodedContent(new Dictionary<string, string> { ["grant_type"] = "password", ["username"] = usuario, ["password"] = senha });
            return (cliente ?? Client).PostAsync("api/token", corpo).Result;
        }

        private string token;

        /// <summary>GET with the bearer token of the test user (one sign-in, one session); the JSON answer.</summary>
        public JToken GetAutenticado(string caminho) => Envia(HttpMethod.Get, caminho, null);

        /// <summary>An event of a screen controller (api/clrX/evento) with the screen's values by name as its JSON body; the answer (Controles, Mensagens).</summary>
        public JObject Evento(string caminho, object valores) => (JObject)Envia(HttpMethod.Post, caminho, JObject.FromObject(valores).ToString());

        /// <summary>The texts of the messages an event's answer gives.</summary>
        public static string[] Mensagens(JToken tela) => tela["Mensagens"].Select(m => (string)m).ToArray();

        private JToken Envia(HttpMethod metodo, string caminho, string json)
        {
            if (token == null)
                using (var resposta = PedeToken(Usuario, Senha))
                    token = (string)JObject.Parse(resposta.Content.ReadAsStringAsync().Result)["access_token"];
            using (var pedido = new HttpRequestMessage(metodo, caminho))
            {
                pedido.Headers.Authorization = new AuthenticationHeaderValue("Bearer", token);
                if (json != null) pedido.Content = new StringContent(json, System.Text.Encoding.UTF8, "application/json");
                using (var resposta = Client.SendAsync(pedido).Result)
                {
                    var texto = resposta.Content.ReadAsStringAsync().Result;
                    if (resposta.StatusCode != HttpStatusCode.OK) throw new InvalidOperationException(caminho + ": " + (int)resposta.StatusCode + " " + texto);
                    return JToken.Parse(texto);
                }
            }
        }

        public void Dispose()
        {
            Client.Dispose();
            Http.Dispose();
            if (!host.HasExited) host.Kill();
            host.WaitForExit();
            Directory.Delete(configuracao, true);
            using (var db = Abre())
            {
                Executa(db, "DELETE FROM Usuario WHERE cdUsuario = @p0", CdUsuario);
                ApagaAlmoxarifados(db);
                foreach (var chave in Parametros)
                {
                    Executa(db, "DELETE FROM ParametrosGerais WHERE dsChave = @p0", chave);
                    if (parametrosAnteriores.TryGetValue(chave, out var valor)) Executa(db, "INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES (@p0, @p1)", chave, valor);
                }
            }
        }

        /// <summary>The rows of a query of the test's database, each a column → value map.</summary>
        public static List<Dictionary<string, object>> Le(string sql, params object[] valores)
        {
            var linhas = new List<Dictionary<string, object>>();
            using (var db = Abre())
            using (var cmd = new NpgsqlCommand(sql, db))
            {
                for (var i = 0; i < valores.Length; i++) cmd.Parameters.AddWithValue("p" + i, valores[i]);
                using (var leitor = cmd.ExecuteReader())
                    while (leitor.Read())
                        linhas.Add(Enumerable.Range(0, leitor.FieldCount).ToDictionary(leitor.GetName, c => leitor.IsDBNull(c) ? null : leitor.GetValue(c), StringComparer.OrdinalIgnoreCase));
            }
            return linhas;
        }

        /// <summary>Runs a command on the test's database.</summary>
        public static void Executa(string sql, params object[] valores)
        {
            using (var db = Abre()) Executa(db, sql, valores);
        }

        private static NpgsqlConnection Abre()
        {
            var db = new NpgsqlConnection(Conexao);
            db.Open();
            return db;
        }

        private static void ApagaAlmoxarifados(NpgsqlConnection db)
        {
            Executa(db, "DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0", CdUsuario);
            foreach (var cd in Almoxarifados.Concat(new[] { AlmoxarifadoSemPermissao }))
                Executa(db, "DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", cd);
        }

        private static void GravaParametro(NpgsqlConnection db, string chave, string valor)
        {
            Executa(db, "DELETE FROM ParametrosGerais WHERE dsChave = @p0", chave);
            Executa(db, "INSERT INTO ParametrosGerais (dsChave, dsValor) VALUES (@p0, @p1)", chave, valor);
        }

        private static void Executa(NpgsqlConnection db, string sql, params object[] valores)
        {
            using (var cmd = new NpgsqlCommand(sql, db))
            {
                for (var i = 0; i < valores.Length; i++) cmd.Parameters.AddWithValue("p" + i, valores[i] ?? DBNull.Value);
                cmd.ExecuteNonQuery();
            }
        }

        private static int PortaLivre()
        {
            var escuta = new TcpListener(IPAddress.Loopback, 0);
            escuta.Start();
            var porta = ((IPEndPoint)escuta.LocalEndpoint).Port;
            escuta.Stop();
            return porta;
        }

        private static string PastaRaiz()
        {
            var pasta = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            while (pasta != null && !File.Exists(Path.Combine(pasta.FullName, "CM.sln"))) pasta = pasta.Parent;
            return pasta?.FullName ?? throw new DirectoryNotFoundException("CM.sln");
        }
    }
}
