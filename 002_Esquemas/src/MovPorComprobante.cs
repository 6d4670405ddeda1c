/*
 * Groups three strings passed to the constructor, TipoMovimiento, movApi_consulta and
 * movApi_envio, each still settable afterwards.
 */
namespace Esquemas
{
    public class MovPorComprobante
    {
        /// <summary>
        /// Assigns in parameter order; nothing rejects null or empty values.
        /// </summary>
        public MovPorComprobante(string _TipoMovimiento, string _movApi_consulta, string _movApi_envio)
        {
            TipoMovimiento = _TipoMovimiento;
            movApi_consulta = _movApi_consulta;
            movApi_envio = _movApi_envio;
        }

        public string TipoMovimiento { get; set; }

        public string movApi_consulta { get; set; }

        public string movApi_envio { get; set; }
    }
}
