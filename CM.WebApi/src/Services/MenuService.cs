/*
 * Builds a user's menu from a JSON file in the application's menu folder. It first applies the
 * disabled entries and a state filter to the shared menu hierarchy, then passes the parsed items
 * to the base builder.
 */
using SULibrary;
using SULibrary.WebApi.Common;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace CM.WebApi.Services
{
    public class MenuService : SUMenuServiceBase
    {
        public List<string> listaMenuDesabilitado { get; set; }
        public override IList<SULibrary.MenuModel> CreateMenu(int cdUsuario, string nmMenu)
        {
            //Após inicializacao da lib, setar os menus desabilitados pela entidade
            SULibrary.clsHierarquiaMenus.MenusDesabilitadosWeb.AddRange(listaMenuDesabilitado);
            SULibrary.clsHierarquiaMenus.CheckPermissionItemMenu = (itemMenu) => CheckUFClient(itemMenu);
            // Both paths go through GetFullPath, so any ".." in nmMenu is resolved before the
            // prefix check.
            var menuFolder = Path.GetFullPath(modSULIB.supCaminhoAplicacao() + "\\menu\\");
            var clientScriptPath = Path.GetFullPath(String.Format(modSULIB.supCaminhoAplicacao() + "\\menu\\{0}.json", nmMenu));
            // A name like "..\\other" resolves outside the menu folder, fails this check and
            // throws instead of being read.
            if (!clientScriptPath.StartsWith(menuFolder, StringComparison.OrdinalIgnoreCase))
            {
                throw new FileNotFoundException("Menu não encontrado.", nmMenu);
            }

            using (StreamReader sr = new StreamReader(clientScriptPath))
            {
                var json = sr.ReadToEnd();
                var itensMenu = Newtonsoft.Json.JsonConvert.DeserializeObject<List<MenuModel>>(json);
                // The same disabled list and state filter set on the hierarchy above are also
                // passed to the base builder.
                return CreateMenuBasic(itensMenu, cdUsuario, listaMenuDesabilitado, (itemMenu) => CheckUFClient(itemMenu));
            }
        }

        private bool CheckUFClient(MenuModel itemMenu)
        {
            // Returns true only when the item lists states and none of them matches the current
            // state, ignoring case. For example Uf ["SP","RJ"] with "mg" gives true and with "sp"
            // gives false. An empty list gives false.
            if (itemMenu.Uf.Count > 0)
            {
                return !itemMenu.Uf.Any(x => x.Equals(AS.Comum.modXLIB.glbPrefeitura.sgUF, StringComparison.OrdinalIgnoreCase));
            }
            return false;
        }

    }
}
