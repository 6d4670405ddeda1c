/*
 * Holds six values given once to the constructor: five strings and the integer codComprobanteSet,
 * all still writable later through the public setters.
 */
namespace Esquemas
{
    public class DatosTabla
    {
        /// <summary>
        /// Arguments are positional and five are strings, so swapping two of them still compiles;
        /// calls must follow this declared order.
        /// </summary>
        public DatosTabla(string _nombreTabla, string _campoCodigo, string _campoNumero, int _codComprobanteSet, string _nombreTablaDE, string _campoFecha)
        {
            campoCodigo = _campoCodigo;
            nombreTabla = _nombreTabla;
            campoNumero = _campoNumero;
            codComprobanteSet = _codComprobanteSet;
            nombreTablaDE = _nombreTablaDE;
            campoFecha = _campoFecha;
        }

        public string nombreTabla { get; set; }

        public string campoCodigo { get; set; }

        public string campoNumero { get; set; }

        public string nombreTablaDE { get; set; }

        public string campoFecha { get; set; }

        public int codComprobanteSet { get; set; }
    }
}
