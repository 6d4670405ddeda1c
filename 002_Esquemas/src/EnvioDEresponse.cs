/*
 * Result record with seven string properties, plus a wrapper holding a list of those records.
 */
using System.Collections.Generic;

namespace Esquemas
{
    public class EnvioDEresponse
    {
        public string numeroComprobante { get; set; }
        public string codigoControl { get; set; }
        public string estado { get; set; }
        public string estadoResultado { get; set; }
        public string descripcionResultado { get; set; }
        public string numeroLote { get; set; }
        public string qr { get; set; }

    }

    public class ListDeResponse
    {
        /// <summary>
        /// The property has the same name as its element type, and it starts null, not empty.
        /// </summary>
        public List<EnvioDEresponse> EnvioDEresponse { get; set; }
    }



}
