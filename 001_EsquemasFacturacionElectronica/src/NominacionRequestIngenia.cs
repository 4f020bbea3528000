/*
 * Holds the same receiver details as Nominacion, but without an event id or JSON attributes.
 * Newtonsoft.Json therefore writes each key exactly as the lowercase property name, and the client
 * code field is named codCliente instead of codigoCliente.
 */
namespace EsquemasFacturacionElectronica
{
    public class NominacionRequestIngenia
    {

        /// <summary>
        /// Requires all 19 values at construction and has no parameterless overload. mailReceptor
        /// and emailReceptor are separate string parameters placed next to each other, so passing
        /// them in swapped order compiles and silently exchanges the two fields.
        /// </summary>
        public NominacionRequestIngenia(string cdc, string motivo, int naturalezaReceptorCodigo, string paisReceptorCodigo, int tipoContribuyenteReceptor, string rucReceptor, int tipoDocumentoReceptorCodigo, string numeroDocumentoReceptor, string razonSocialReceptor, string nombreFantasiaReceptor, string direccionReceptor, int numeroCasa, int codigoDepartamento, int codigoDistrito, int codigoCiudad, string telefonoReceptor, string mailReceptor, string emailReceptor, string codCliente)
        {
            this.cdc = cdc;
            this.motivo = motivo;
            this.naturalezaReceptorCodigo = naturalezaReceptorCodigo;
            this.paisReceptorCodigo = paisReceptorCodigo;
            this.tipoContribuyenteReceptor = tipoContribuyenteReceptor;
            this.rucReceptor = rucReceptor;
            this.tipoDocumentoReceptorCodigo = tipoDocumentoReceptorCodigo;
            this.numeroDocumentoReceptor = numeroDocumentoReceptor;
            this.razonSocialReceptor = razonSocialReceptor;
            this.nombreFantasiaReceptor = nombreFantasiaReceptor;
            this.direccionReceptor = direccionReceptor;
            this.numeroCasa = numeroCasa;
            this.codigoDepartamento = codigoDepartamento;
            this.codigoDistrito = codigoDistrito;
            this.codigoCiudad = codigoCiudad;
            this.telefonoReceptor = telefonoReceptor;
            this.mailReceptor = mailReceptor;
            this.emailReceptor = emailReceptor;
            this.codCliente = codCliente;
        }

        /// <summary>
        /// Keys in the written JSON follow these property names, so renaming a property changes the
        /// request body.
        /// </summary>
        public string cdc { get; set; }
        public string motivo { get; set; }
        public int naturalezaReceptorCodigo { get; set; }
        public string paisReceptorCodigo { get; set; }
        public int tipoContribuyenteReceptor { get; set; }
        public string rucReceptor { get; set; }
        public int tipoDocumentoReceptorCodigo { get; set; }
        public string numeroDocumentoReceptor { get; set; }
        public string razonSocialReceptor { get; set; }
        public string nombreFantasiaReceptor { get; set; }
        public string direccionReceptor { get; set; }
        public int numeroCasa { get; set; }
        public int codigoDepartamento { get; set; }
        public int codigoDistrito { get; set; }
        public int codigoCiudad { get; set; }
        public string telefonoReceptor { get; set; }
        public string mailReceptor { get; set; }

        /// <summary>
        /// Nothing ties this to mailReceptor, so each of the two must be filled on its own.
        /// </summary>
        public string emailReceptor { get; set; }
        public string codCliente { get; set; }


    }
}
