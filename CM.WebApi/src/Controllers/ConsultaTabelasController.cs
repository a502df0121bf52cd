/*
 * Answers a table lookup by code, using the SQL, column names, fields and return field that the
 * lookup routines leave in shared static state. The response is built from that state only after
 * the SQL has been filled in.
 */
using AS.Comum;
using Newtonsoft.Json;
using SULibrary;
using System;
using System.Net;
using System.Net.Http;
using System.Text.RegularExpressions;
using System.Web.Http;

namespace CM.WebApi.Controllers
{
    public class ConsultaTabelasController : ApiController
    {
        [HttpGet]
        public HttpResponseMessage Consulta(short tabela)
        {

            // Clearing the shared SQL first is what lets the empty check below tell that
            // funConsultaTabela found nothing for this code.
            modSULIB.glbSQL = string.Empty;
            modXLIB.funConsultaTabela(tabela, "", true);
            if (modSULIB.glbSQL == string.Empty)
            {
                // Fallback lookup, used when the first routine left no SQL.
                modXLIB.ConsultaTabelaAS(tabela);
            }
            var response = new Model.ResponseModel
            {
                Result = modSULIB.supConsultaTabelaWeb(modSULIB.glbSQL),
                Headers = modSULIB.glbNomeColunas.Replace("] [", ";").Replace("[", "").Replace("]", "").Split(Convert.ToChar(";")),
                Fields = Regex.Replace(modSULIB.glbCampo, @"\[|\]|@", "").Split(Convert.ToChar(" ")),
                ReturnField = modSULIB.glbRetorno
            };

            return Request.CreateResponse(HttpStatusCode.OK, response);
        }
    }
}
