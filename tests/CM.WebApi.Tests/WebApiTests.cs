// The web API as a client uses it, through its host: sign-in (token), the lookup of a table and
// the menu of the web client.
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Newtonsoft.Json.Linq;
using Xunit;

namespace CM.WebApi.Tests
{
    public class WebApiTests : IClassFixture<WebApiHost>
    {
        private readonly WebApiHost host;

        public WebApiTests(WebApiHost host) { this.host = host; }

        [Fact]
        public void Token_DoUsuarioComSenhaCerta_ESoDele()
        {
            using (var certa = host.PedeToken(WebApiHost.Usuario, WebApiHost.Senha))
            {
                Assert.Equal(HttpStatusCode.OK, certa.StatusCode);
                var resposta = JObject.Parse(certa.Content.ReadAsStringAsync().Result);
                Assert.Equal("bearer", (string)resposta["token_type"]);
                Assert.False(string.IsNullOrEmpty((string)resposta["access_token"]));
            }
            using (var errada = host.PedeToken(WebApiHost.Usuario, WebApiHost.Senha + "x"))
            {
                Assert.Equal(HttpStatusCode.BadRequest, errada.StatusCode);
                var resposta = JObject.Parse(errada.Content.ReadAsStringAsync().Result);
                Assert.Equal("invalid_grant", (string)resposta["error"]);
                Assert.Null(resposta["access_token"]);
            }
            // Over plain http the password would travel unencrypted: no token is given there.
            using (var semCriptografia = host.PedeToken(WebApiHost.Usuario, WebApiHost.Senha, host.Http))
            {
                Assert.Equal(HttpStatusCode.NotFound, semCriptografia.StatusCode);
                Assert.DoesNotContain("access_token", semCriptografia.Content.ReadAsStringAsync().Result);
            }
        }

        [Fact]
        public void ConsultaTabela16_DaOsAlmoxarifadosDoBancoQueOUsuarioPodeVer()
        {
            var resposta = host.GetAutenticado("api/ConsultaTabelas/Consulta?tabela=16");

            var campos = resposta["Fields"].Select(c => (string)c).ToList();
            var cabecalhos = resposta["Headers"].Select(c => (string)c).ToList();
            Assert.NotEmpty(campos);
            Assert.Equal(campos.Count, cabecalhos.Count);
            Assert.Contains("cdAlmoxarifado", campos);
            Assert.False(string.IsNullOrEmpty((string)resposta["ReturnField"]));

            // The rows' columns are named as Fields names them (a client reads each row by them).
            var linhas = resposta["Result"].Select(l => (JObject)l).ToList();
            foreach (var linha in linhas)
                Assert.All(campos, c => Assert.NotNull(linha.Property(c)));
            foreach (var cd in WebApiHost.Almoxarifados)
            {
                var linha = linhas.Single(l => (int)l["cdAlmoxarifado"] == cd);
                Assert.Equal("ALMOXARIFADO DE TESTE " + cd, (string)linha["dsAlmoxarifado"]);
            }
            Assert.DoesNotContain(linhas, l => (int)l["cdAlmoxarifado"] == WebApiHost.AlmoxarifadoSemPermissao);
        }

        [Fact]
        public void Menu_SemAsEntradasQueAEntidadeNaoUsa()
        {
            var ids = new List<string>();
            Junta(host.GetAutenticado("api/Menu/CM"), ids);

            // The entity (UF RJ, not integrated with the asset system) keeps its own court's reports
            // and the ordinary entries ...
            Assert.Contains("mnuAlmoxarifado", ids);
            Assert.Contains("mnu20TCERJ", ids);
            Assert.Contains("mnuTCERJ_2017", ids);
            // ... and loses what AjustaMenuPorClientePrincipal/Movimento/Informacao switch off.
            foreach (var fora in new[] { "mnuExclusaoFornecedor", "mnuAFcetil", "mnuDReqAFcetil", "mnuEntregaAFcetil",
                                         "mnuTCERO", "mnuTCEES_Configura", "mnuTCEES_Geracao", "mnuFichaMovimentacaoTCMCE" })
                Assert.DoesNotContain(fora, ids);
        }

        private static void Junta(JToken itens, List<string> ids)
        {
            foreach (var item in itens)
            {
                ids.Add((string)item["Id"]);
                if (item["Itens"] != null) Junta(item["Itens"], ids);
            }
        }
    }
}
