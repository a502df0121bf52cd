// Bloqueio de Movimentação over the web: the screen controller clrBloqueio through its generated
// controller (api/clrBloqueio/{evento}), the screen's values carried by name, as a web client
// drives it.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;
using Xunit;

namespace CM.WebApi.Tests
{
    /// <summary>
    /// Drives the warehouse block screen as separate POSTs on one shared host. Each event sends
    /// only the values it changes, so later events rely on what earlier ones left on the screen.
    /// The database is then read directly to check what a save wrote. Each test restores the
    /// warehouse in finally, so neither depends on the order in which they run.
    /// </summary>
    public class BloqueioMovimentacaoTests : IClassFixture<WebApiHost>
    {
        private const string Tela = "api/clrBloqueio/";
        private readonly WebApiHost host;
        /// <summary>
        /// The first warehouse, which the host inserts with only its code and name and grants the
        /// test user, so a fresh load shows it unblocked.
        /// </summary>
        private readonly int almoxarifado = WebApiHost.Almoxarifados[0];

        public BloqueioMovimentacaoTests(WebApiHost host) { this.host = host; }

        [Fact]
        public void BloqueiaEDesbloqueiaOAlmoxarifado()
        {
            try
            {
                // The code typed and left: the warehouse is loaded, unblocked.
                var tela = host.Evento(Tela + "mskcdAlmoxarifado_Leave", new { mskcdAlmoxarifado = almoxarifado.ToString() });
                Assert.Equal("ALMOXARIFADO DE TESTE " + almoxarifado, (string)tela["Controles"]["mskcdAlmoxarifado"]["Description"]);
                Assert.True((bool)tela["Controles"]["optDesbloqueio"]["Value"]);

                // The option is sent with both radio values; the save that follows sends no code
                // and relies on the warehouse loaded by the first event.
                host.Evento(Tela + "optBloqueio_Click", new { optBloqueio = true, optDesbloqueio = false });
                tela = host.Evento(Tela + "sbbButtonBar_Grava", new { txtdsMotivo = "Inventário de março", mskdtBloqueio = "03/2024" });
                Assert.Empty(tela["Mensagens"]);
                // A save that succeeds empties the code field, leaving the screen ready for
                // another warehouse.
                Assert.Equal("", (string)tela["Controles"]["mskcdAlmoxarifado"]["Text"]);
                // Blocked up to the last day of the month; the block logged with its reason and user.
                Assert.Equal(new DateTime(2024, 3, 31), DtBloqueio());
                var log = Log().Single();
                Assert.Equal(new DateTime(2024, 3, 31), log["dtBloqueio"]);
                Assert.Equal("Inventário de março", log["dsMotivo"]);
                Assert.Equal(WebApiHost.CdUsuario, log["cdUsuario"]);

                // Loaded again: blocked, with its reason; then unblocked.
                tela = host.Evento(Tela + "mskcdAlmoxarifado_Leave", new { mskcdAlmoxarifado = almoxarifado.ToString() });
                Assert.True((bool)tela["Controles"]["optBloqueio"]["Value"]);
                Assert.Equal("Inventário de março", (string)tela["Controles"]["txtdsMotivo"]["Text"]);
                host.Evento(Tela + "optDesbloqueio_Click", new { optBloqueio = false, optDesbloqueio = true });
                // The unblock sends no month, and the block date goes back to null.
                tela = host.Evento(Tela + "sbbButtonBar_Grava", new { txtdsMotivo = "Inventário concluído" });
                Assert.Empty(tela["Mensagens"]);
                Assert.Null(DtBloqueio());
                // Log is ordered by chMovimento, so Last is the unblock row written after the
                // block row.
                log = Log().Last();
                Assert.Null(log["dtBloqueio"]);
                Assert.Equal("Inventário concluído", log["dsMotivo"]);
            }
            finally
            {
                // Removes the log rows and the block date, so the other test, which expects
                // neither, holds whichever runs first.
                ApagaBloqueios();
            }
        }

        [Fact]
        public void SemMotivo_RecusadoComAMensagemDaTela()
        {
            try
            {
                host.Evento(Tela + "mskcdAlmoxarifado_Leave", new { mskcdAlmoxarifado = almoxarifado.ToString() });
                host.Evento(Tela + "optBloqueio_Click", new { optBloqueio = true, optDesbloqueio = false });
                // An empty reason with a valid month isolates the reason check.
                var tela = host.Evento(Tela + "sbbButtonBar_Grava", new { txtdsMotivo = "", mskdtBloqueio = "03/2024" });

                // The refusal names the field by its control name, and nothing reaches either
                // table.
                Assert.Equal(new[] { "O campo \"txtdsMotivo\" deve ser preenchido." }, WebApiHost.Mensagens(tela));
                Assert.Null(DtBloqueio());
                Assert.Empty(Log());
            }
            finally
            {
                // Clears the screen the refused save left loaded, since both tests share the
                // fixture's one token and the next event would start from it.
                host.Evento(Tela + "sbbButtonBar_Limpa", new { });
                ApagaBloqueios();
            }
        }

        /// <summary>
        /// Single throws unless exactly one warehouse row exists; a null column comes back as null,
        /// which is how an unblocked warehouse reads.
        /// </summary>
        private object DtBloqueio() => WebApiHost.Le("SELECT dtBloqueio FROM Almoxarifado WHERE cdAlmoxarifado = @p0", almoxarifado).Single()["dtBloqueio"];

        private System.Collections.Generic.List<System.Collections.Generic.Dictionary<string, object>> Log() =>
            WebApiHost.Le("SELECT dtBloqueio, dsMotivo, cdUsuario FROM MovimentoBloqueio WHERE cdAlmoxarifado = @p0 ORDER BY chMovimento", almoxarifado);

        /// <summary>
        /// Log rows go first, then the block date, leaving the warehouse as the host inserted it.
        /// </summary>
        private void ApagaBloqueios()
        {
            WebApiHost.Executa("DELETE FROM MovimentoBloqueio WHERE cdAlmoxarifado = @p0", almoxarifado);
            WebApiHost.Executa("UPDATE Almoxarifado SET dtBloqueio = NULL WHERE cdAlmoxarifado = @p0", almoxarifado);
        }
    }
}
