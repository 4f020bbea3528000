/*
 * Defines a request that carries, per cdc, an event id, a reason and a receiver's identity,
 * address and contact data, along with the result types that pair with it.
 * NominacionesRequestGarlaRel wraps a list of Nominacion items, whose JsonProperty attributes make
 * Newtonsoft.Json write the PascalCase properties under camelCase keys such as idEvento and cdc.
 * NominacionResponse links a RespuestaProcesamientoEvento list of ResultadoProcesamiento entries
 * and a ProcesamientoAgendado. These carry no attributes, so under default settings their JSON
 * keys match the property names exactly.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    public class NominacionesRequestGarlaRel
    {
        /// <summary>
        /// The wrapper's list is written under the key nominaciones, so the body has the form
        /// {"nominaciones":[...]}.
        /// </summary>
        [JsonProperty("nominaciones")]
        public List<Nominacion> Nominaciones { get; set; }

        /// <summary>
        /// Stores the given list reference without copying it, so later changes to that list show
        /// up in the request; a null list stays null.
        /// </summary>
        public NominacionesRequestGarlaRel(List<Nominacion> Nominaciones)
        {
            this.Nominaciones = Nominaciones;
        }
    }

    public class Nominacion
    {
        [JsonProperty("idEvento")]
        public int IdEvento { get; set; }
        [JsonProperty("cdc")]
        public string Cdc { get; set; }
        [JsonProperty("motivo")]
        public string Motivo { get; set; }
        [JsonProperty("naturalezaReceptorCodigo")]
        public int NaturalezaReceptorCodigo { get; set; }
        [JsonProperty("paisReceptorCodigo")]
        public string PaisReceptorCodigo { get; set; }
        [JsonProperty("tipoContribuyenteReceptor")]
        public int TipoContribuyenteReceptor { get; set; }
        [JsonProperty("rucReceptor")]
        public string RucReceptor { get; set; }
        [JsonProperty("tipoDocumentoReceptorCodigo")]
        public int TipoDocumentoReceptorCodigo { get; set; }
        [JsonProperty("numeroDocumentoReceptor")]
        public string NumeroDocumentoReceptor { get; set; }
        [JsonProperty("razonSocialReceptor")]
        public string RazonSocialReceptor { get; set; }
        [JsonProperty("nombreFantasiaReceptor")]
        public string NombreFantasiaReceptor { get; set; }
        [JsonProperty("direccionReceptor")]
        public string DireccionReceptor { get; set; }
        /// <summary>
        /// NumeroCasa and the other int fields are non-nullable, so an unknown value cannot be left
        /// out and is written as 0.
        /// </summary>
        [JsonProperty("numeroCasa")]
        public int NumeroCasa { get; set; }
        [JsonProperty("codigoDepartamento")]
        public int CodigoDepartamento { get; set; }
        [JsonProperty("codigoDistrito")]
        public int CodigoDistrito { get; set; }
        [JsonProperty("codigoCiudad")]
        public int CodigoCiudad { get; set; }
        [JsonProperty("telefonoReceptor")]
        public string TelefonoReceptor { get; set; }
        [JsonProperty("mailReceptor")]
        public string MailReceptor { get; set; }
        [JsonProperty("codigoCliente")]
        public string CodigoCliente { get; set; }

        /// <summary>
        /// Assigns all 19 arguments positionally, in the same order as the properties. Several
        /// neighbouring parameters share a type (codigoDepartamento, codigoDistrito and
        /// codigoCiudad are all int), so swapping them still compiles and only shows up as wrong
        /// data. There is no parameterless constructor.
        /// </summary>
        public Nominacion(int idEvento, string cdc, string motivo, int naturalezaReceptorCodigo, string paisReceptorCodigo, int tipoContribuyenteReceptor, string rucReceptor, int tipoDocumentoReceptorCodigo, string numeroDocumentoReceptor, string razonSocialReceptor, string nombreFantasiaReceptor, string direccionReceptor, int numeroCasa, int codigoDepartamento, int codigoDistrito, int codigoCiudad, string telefonoReceptor, string mailReceptor, string codigoCliente)
        {
            this.IdEvento = idEvento;
            this.Cdc = cdc;
            this.Motivo = motivo;
            this.NaturalezaReceptorCodigo = naturalezaReceptorCodigo;
            this.PaisReceptorCodigo = paisReceptorCodigo;
            this.TipoContribuyenteReceptor = tipoContribuyenteReceptor;
            this.RucReceptor = rucReceptor;
            this.TipoDocumentoReceptorCodigo = tipoDocumentoReceptorCodigo;
            this.NumeroDocumentoReceptor = numeroDocumentoReceptor;
            this.RazonSocialReceptor = razonSocialReceptor;
            this.NombreFantasiaReceptor = nombreFantasiaReceptor;
            this.DireccionReceptor = direccionReceptor;
            this.NumeroCasa = numeroCasa;
            this.CodigoDepartamento = codigoDepartamento;
            this.CodigoDistrito = codigoDistrito;
            this.CodigoCiudad = codigoCiudad;
            this.TelefonoReceptor = telefonoReceptor;
            this.MailReceptor = mailReceptor;
            this.CodigoCliente = codigoCliente;
        }
    }

    public class NominacionResponse
    {
        public List<string> XmlList { get; set; }
        /// <summary>
        /// This is a non-nullable DateTime, so an unset value reads as DateTime.MinValue rather
        /// than null.
        /// </summary>
        public DateTime FechaProceso { get; set; }
        public RespuestaProcesamientoEvento RespuestaProcesamientoEvento { get; set; }
        public string TipoEnvio { get; set; }
        public ProcesamientoAgendado ProcesamientoAgendado { get; set; }
    }

    public class RespuestaProcesamientoEvento
    {
        public List<ResultadoProcesamiento> ResultadoProcesamiento { get; set; }
    }

    /// <summary>
    /// Every field is a string, including IdEvento and CodigoSet, so matching a result to
    /// Nominacion.IdEvento, which is an int, needs a conversion.
    /// </summary>
    public class ResultadoProcesamiento
    {
        public string Estado { get; set; }
        public string Codigo { get; set; }
        public string CodigoSet { get; set; }
        public string Mensaje { get; set; }
        public string IdEvento { get; set; }

        public string ProtocoloAutorizacion { get; set; }


    }

    /// <summary>
    /// Unqualified references in this namespace resolve to this top-level type, not to the nested
    /// DocumentoElectronicoResponse.ProcesamientoAgendado, whose date is a string.
    /// </summary>
    public class ProcesamientoAgendado
    {
        public string Tipo { get; set; }
        public DateTime FechaEstimadaProcesamiento { get; set; }
    }



}
