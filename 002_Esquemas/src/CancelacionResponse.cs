/*
 * Plain data holder with seven settable string properties and no logic or validation, so any field
 * never assigned stays null.
 */
namespace Esquemas
{
    public class CancelacionResponse
    {
        public string numeroComprobante { get; set; }
        public string codigoControl { get; set; }
        public string estado { get; set; }
        public string estadoResultado { get; set; }
        public string descripcionResultado { get; set; }
        public string numeroLote { get; set; }
        public string qr { get; set; }
    }
}
