/*
 * Holds a lookup's rows with its column headers, field names and return field.
 */
using System.Collections.Generic;

namespace CM.WebApi.Model
{
    public class ResponseModel
    {
        public IEnumerable<dynamic> Result { get; set; }
        public string[] Headers { get; set; }
        public string[] Fields { get; set; }
        public string ReturnField { get; set; }
    }

   
}
