/*
 * Two plain data holders: ConsultasResponse wraps a list of DEList items, each carrying sixteen
 * settable string properties with no logic.
 */
using System.Collections.Generic;

namespace Esquemas
{
    /// <summary>
    /// Every field, amounts and dates included, is held as a string; nothing here parses or checks
    /// montoTotal or fecha.
    /// </summary>
    public class DEList
    {
        
        public string numeroComprobante { get; set; }
        public string codigoControl { get; set; }
        public string numeroTimbrado { get; set; }
        public string estado { get; set; }
        public string estadoResultado { get; set; }
        public string descripcionResultado { get; set; }
        public string numeroLote { get; set; }
        public string respuestaProcesoLote { get; set; }
        public string tipoComprobante { get; set; }
        public string xmlContent { get; set; }
        public string numeroRuc { get; set; }
        public string sendPost { get; set; }
        public string fecha { get; set; }
        public string pdfBase64 { get; set; }
        public string montoTotal { get; set; }
        public string qr { get; set; }

    }

    public class ConsultasResponse
    {
        /// <summary>
        /// Not initialized, so dE_List is null until assigned, and code reading it has to handle
        /// null as well as an empty list.
        /// </summary>
        public List<DEList> dE_List { get; set; }
    }
}
