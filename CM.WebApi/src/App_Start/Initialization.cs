/*
 * Runs the start-up, per-user and database-update steps of three initializer objects and builds
 * the web menu for the hosting library. Initialize and AfterLogon call the same three initializers
 * in a fixed order. Because || short-circuits, the first one that fails stops the rest, the
 * application is ended and false is returned. CreateMenu gathers menu entries to disable from two
 * of the initializers and hands them to MenuService.
 */
using AS.Comum;
using CM.Comum;
using Torravo.AS;
using Torravo.CM;
using SULibrary;
using SULibrary.WebApi;
using SULibrary.WebApi.Common;
using System.Collections.Generic;

namespace CM.WebApi.App_Start
{
    public class Initialization : ISULibraryApplication
    {
        private Torravo.AS.clsInicializacao inicializacaoTorravoAS = new Torravo.AS.clsInicializacao();
        private CM.Comum.clsInicializacao inicializacaoCMComum = new CM.Comum.clsInicializacao();
        private Torravo.CM.clsInicializacao inicializacaoTorravoCM = new Torravo.CM.clsInicializacao();
        public bool Initialize()
        {
            // The casts call the Inicializar defined on AS.Comum.clsInicializacao. Each
            // initializer gets the same string argument.
            if (!((AS.Comum.clsInicializacao)inicializacaoTorravoAS).Inicializar("GartaTor") || 
                !((AS.Comum.clsInicializacao)inicializacaoCMComum).Inicializar("GartaTor") ||
                !((AS.Comum.clsInicializacao)inicializacaoTorravoCM).Inicializar("GartaTor"))
            {
                // Ending the application before returning false means a failed step is never
                // followed by the later ones.
                modSULIB.supEncerraAplicacao();
                return false;
            }
            return true;
        }
        public bool BeforeLogon()
        {
            return true;
        }

        public bool AfterLogon()
        {
            // Runs the per-user setup in the same order as Initialize, with the same
            // stop-on-first-failure behaviour.
            if (!((AS.Comum.clsInicializacao)inicializacaoTorravoAS).InicializarUsuario() ||
                !((AS.Comum.clsInicializacao)inicializacaoCMComum).InicializarUsuario() ||
                !((AS.Comum.clsInicializacao)inicializacaoTorravoCM).InicializarUsuario())
            {
                modSULIB.supEncerraAplicacao();
                return false;
            }
            return true;
        }
        public bool UpdateDataBase()
        {
            // Only the Torravo.CM initializer takes part in the database update.
            if (!inicializacaoTorravoCM.AtualizaAplicacao())
            {
                modSULIB.supEncerraAplicacao();
                return false;
            }
            return true;
        }

        public IList<MenuModel> CreateMenu(int cdUsuario, string nmMenu)
        {
            // One list is passed by ref through all three adjustments, so each one adds to what
            // the earlier ones put in.
            List<string> listaMenuDesabilitado = new List<string>();

            //Desativar opções na Web de acordo com a customização por entidade
            inicializacaoTorravoCM.AjustaMenuPorClientePrincipal(ref listaMenuDesabilitado);
            inicializacaoCMComum.AjustaMenuPorClienteMovimento(ref listaMenuDesabilitado);
            inicializacaoCMComum.AjustaMenuPorClienteInformacao(ref listaMenuDesabilitado);
            var menuService = new Services.MenuService();
            // This must be set before CreateMenu, which adds the list to the library's
            // disabled-menu set.
            menuService.listaMenuDesabilitado = listaMenuDesabilitado;
            return menuService.CreateMenu(cdUsuario,nmMenu);
            
        }
    }
}
