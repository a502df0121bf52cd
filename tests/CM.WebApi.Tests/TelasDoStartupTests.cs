// The other screen controllers the web API's Startup loads, each through its generated controller
// (api/clrX/{evento}) as a web client drives it (clrBloqueio: BloqueioMovimentacaoTests): a
// committee loaded and saved (clrComissaoInventario), the exclusive material's requesters
// (clrConsultaMaterialExclusivo1) and the reversal's date and reason (clrDadosEstorno).
using System;
using System.Linq;
using Newtonsoft.Json.Linq;
using Xunit;

namespace CM.WebApi.Tests
{
    /// <summary>
    /// Seeds a committee with a member and role, and a material exclusive to a sector with its
    /// localization rows, all keyed by one code. It then drives three screens in turn as separate
    /// POSTs and checks their answers and, for the committee, the saved row. Apaga runs before
    /// seeding, to clear rows left by an earlier run, and again in finally. Grid answers are
    /// flattened by Celulas to one pipe-joined string per line, so a whole line is compared at
    /// once.
    /// </summary>
    public class TelasDoStartupTests : IClassFixture<WebApiHost>
    {
        /// <summary>
        /// One code for every seeded table; the second localization row uses Codigo + 1, that is
        /// 32102.
        /// </summary>
        private const int Codigo = 32101;
        private const string Portaria = "W-1/2024";
        private readonly WebApiHost host;

        public TelasDoStartupTests(WebApiHost host) { this.host = host; }

        [Fact]
        public void ComissaoMaterialExclusivoEDadosDoEstorno()
        {
            // The localization rows are dated with the current year, and the reversal checks below
            // also work from today.
            var ano = DateTime.Today.Year;
            try
            {
                Apaga();
                WebApiHost.Executa("INSERT INTO CARGO (CODIGO_CARGO, DESCRICAO) VALUES (@p0, 'CARGO DE TESTE')", Codigo);
                WebApiHost.Executa("INSERT INTO INTEGRANTE (CODIGO_INTEGRANTE, NOME_INTEGRANTE, CPF) VALUES (@p0, 'INTEGRANTE DE TESTE', '')", Codigo);
                WebApiHost.Executa("INSERT INTO COMISSAO_INVENTARIO (NUMERO_PORTARIA, NOME_COMISSAO, DATA_PUBLICACAO, DATA_INICIO_VIGENCIA, DATA_FINAL_VIGENCIA) VALUES (@p0, 'COMISSAO DE TESTE', '2024-01-02', '2024-01-03', '2024-12-31')", Portaria);
                // Links the committee, found by its ordinance, to member and role, both given
                // Codigo; that is why the grid line below shows 32101 twice.
                WebApiHost.Executa("INSERT INTO COMISSAO_INVENTARIO_INTEGRANTE SELECT ID, @p0, @p0 FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA = @p1", Codigo, Portaria);
                WebApiHost.Executa("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'UNIDADE DE TESTE', 'UT')", Codigo);
                WebApiHost.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, '9', 'CLASSE DE TESTE', 'A', 1)", Codigo);
                WebApiHost.Executa("INSERT INTO Produto (cdMaterial, daMaterial, dsMaterial, tpMaterial, cdUnidadeMedida, cdClasseReduzido, inControleLocalFisico, inControleVencimento, cdLocalFisico, inBloqueio, inEstocavel) VALUES (@p0, 'PAPEL DE TESTE', 'PAPEL DE TESTE', 1, @p0, @p0, 0, 0, 0, 0, -1)", Codigo);
                // Two levels: the sector 93201 (key 32102) under the secretariat 932 (key 32101).
                WebApiHost.Executa("INSERT INTO Localizacao (cdLocalReduzido, dtAno, cdLocalizacao, dsLocalizacao, inNatureza, nrNivel, sgLocalizacao) VALUES (@p0, @p1, '932', 'SECRETARIA DE TESTE', 'S', 1, 'ST'), (@p0 + 1, @p1, '93201', 'SETOR DE TESTE', 'A', 2, 'SET')", Codigo, ano);
                // Makes the material exclusive to the sector 32102, the line the consult screen is
                // expected to list.
                WebApiHost.Executa("INSERT INTO ProdutoOrgao (cdLocalReduzido, cdMaterial) VALUES (@p0 + 1, @p0)", Codigo);

                // Comissão de Inventário: the ordinance loads the committee and its member; its name and end changed and saved.
                const string comissao = "api/clrComissaoInventario/";
                host.Evento(comissao + "Form_Load", new { });
                // The grid is sent with its column count, 4, and the answer's Cells then hold four
                // cells per line.
                var tela = host.Evento(comissao + "mskNrPortaria_Leave", new { mskNrPortaria = Portaria, tgrIntegranteComissao = new { Columns = 4 } });
                Assert.Equal(new[] { "COMISSAO DE TESTE", "31/12/2024" }, new[] { (string)tela["Controles"]["mskNomeComissao"]["Text"], (string)tela["Controles"]["mskdtFinal"]["Text"] });
                Assert.Equal(new[] { Codigo + "|INTEGRANTE DE TESTE|" + Codigo + "|CARGO DE TESTE" }, Celulas(tela["Controles"]["tgrIntegranteComissao"]));
                // Dates travel as dd/MM/yyyy text; 30/06/2024 is read back from the table as 30
                // June 2024.
                tela = host.Evento(comissao + "sbbButtonBar_Grava", new { mskNomeComissao = "COMISSAO ALTERADA", mskdtFinal = "30/06/2024" });
                Assert.Equal(new[] { "Comissão de inventário gravada com sucesso." }, WebApiHost.Mensagens(tela));
                // Single also checks that the save kept exactly one member link.
                var gravada = WebApiHost.Le("SELECT NOME_COMISSAO, DATA_FINAL_VIGENCIA, CODIGO_INTEGRANTE FROM COMISSAO_INVENTARIO C JOIN COMISSAO_INVENTARIO_INTEGRANTE I ON I.ID_COMISSAO_INVENTARIO = C.ID WHERE NUMERO_PORTARIA = @p0", Portaria).Single();
                // Compared as objects, so the member code must come back as an int equal to
                // Codigo.
                Assert.Equal(new object[] { "COMISSAO ALTERADA", new DateTime(2024, 6, 30), Codigo }, new[] { gravada["NOME_COMISSAO"], gravada["DATA_FINAL_VIGENCIA"], gravada["CODIGO_INTEGRANTE"] });

                // Produtos Exclusivos: the material's line under the requester it is exclusive to.
                const string exclusivo = "api/clrConsultaMaterialExclusivo1/";
                // The material is loaded first; the consult event then sends only the grid's
                // column count, 3.
                host.Evento(exclusivo + "mskcdMaterial_Leave", new { mskcdMaterial = Codigo.ToString() });
                tela = host.Evento(exclusivo + "sbbButtonBar_Consulta", new { trgMaterialExclusivo = new { Columns = 3 } });
                Assert.Empty(tela["Mensagens"]);
                // Assert.Contains matches a whole line: an empty first cell after trimming, then
                // 93201 - SETOR DE TESTE, then 32101 - PAPEL DE TESTE.
                Assert.Contains("|93201 - SETOR DE TESTE|" + Codigo + " - PAPEL DE TESTE", Celulas(tela["Controles"]["trgMaterialExclusivo"]));

                // Dados do Estorno: a future date refused with the screen's message; today and a reason taken.
                const string estorno = "api/clrDadosEstorno/";
                host.Evento(estorno + "Form_Load", new { });
                // Tomorrow's date is refused; today's is accepted and enables the Estorna button.
                tela = host.Evento(estorno + "mskdtEstorno_Leave", new { mskdtEstorno = DateTime.Today.AddDays(1).ToString("dd/MM/yyyy") });
                Assert.Equal(new[] { "Data de Estorno superior a data atual." }, WebApiHost.Mensagens(tela));
                tela = host.Evento(estorno + "mskdtEstorno_Leave", new { mskdtEstorno = DateTime.Today.ToString("dd/MM/yyyy") });
                Assert.True((bool)tela["Controles"]["sbbButtonBar"]["Buttons"]["Estorna"]["Enabled"]);
                // The Estorna button arrives as sbbButtonBar_OutrosEventos, named by parEvento; an
                // empty justification is refused, and a filled one yields no messages.
                tela = host.Evento(estorno + "sbbButtonBar_OutrosEventos", new { parEvento = "Estorna", mskJustificativa = "" });
                Assert.Equal(new[] { "O campo \"mskJustificativa\" deve ser preenchido." }, WebApiHost.Mensagens(tela));
                tela = host.Evento(estorno + "sbbButtonBar_OutrosEventos", new { parEvento = "Estorna", mskJustificativa = "Lançado em dobro" });
                Assert.Empty(tela["Mensagens"]);
            }
            finally
            {
                Apaga();
            }
        }

        /// <summary>A grid's cells as the answer gives them, each line's joined by "|".</summary>
        private static string[] Celulas(JToken grade) => grade["Cells"].Select(l => string.Join("|", l.Select(c => ((string)c).Trim()))).ToArray();

        /// <summary>
        /// Deletes link rows before the rows they name: members before the committee, ProdutoOrgao
        /// before Produto, and Produto before its class and unit. Deleting absent rows does
        /// nothing, so it can run before seeding.
        /// </summary>
        private static void Apaga()
        {
            WebApiHost.Executa("DELETE FROM COMISSAO_INVENTARIO_INTEGRANTE WHERE CODIGO_INTEGRANTE = @p0", Codigo);
            WebApiHost.Executa("DELETE FROM COMISSAO_INVENTARIO WHERE NUMERO_PORTARIA = @p0", Portaria);
            WebApiHost.Executa("DELETE FROM CARGO WHERE CODIGO_CARGO = @p0", Codigo);
            WebApiHost.Executa("DELETE FROM INTEGRANTE WHERE CODIGO_INTEGRANTE = @p0", Codigo);
            WebApiHost.Executa("DELETE FROM ProdutoOrgao WHERE cdMaterial = @p0", Codigo);
            WebApiHost.Executa("DELETE FROM Produto WHERE cdMaterial = @p0", Codigo);
            WebApiHost.Executa("DELETE FROM Classificacao WHERE cdClasseReduzido = @p0", Codigo);
            WebApiHost.Executa("DELETE FROM UnidadeMedida WHERE cdUnidadeMedida = @p0", Codigo);
            // Removes both localization rows, 32101 and 32102.
            WebApiHost.Executa("DELETE FROM Localizacao WHERE cdLocalReduzido IN (@p0, @p0 + 1)", Codigo);
        }
    }
}
