/*
 * Nests plain data types for a single-document reply. OK201 holds the cdc, state and reception
 * data, plus an optional RespuestaProcesamiento with its result and item list and an optional
 * ProcesamientoAgendado. Dates here are kept as strings, unlike the DateTime fields used in the
 * sibling batch types.
 */
using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    public class DocumentoElectronicoResponse
    {
        public DocumentoElectronicoResponse()
        {
        }

        public class ResultadoProcesamiento
        {
            public string codigoInSifen { get; set; }
            public string mensaje { get; set; }
            public int? codigoSet { get; set; }
            public string mensajeSet { get; set; }
            public string ayuda { get; set; }
        }

        /// <summary>
        /// Has the same members as ResultadoProcesamiento but is a separate type, so a value of one
        /// cannot be assigned to the other without copying each field.
        /// </summary>
        public class ResultadosItem
        {
            public string codigoInSifen { get; set; }
            public string mensaje { get; set; }
            public int? codigoSet { get; set; }
            public string mensajeSet { get; set; }
            public string ayuda { get; set; }
        }

        public class RespuestaProcesamiento
        {
            public string estado { get; set; }
            public ResultadoProcesamiento resultadoProcesamiento { get; set; }
            public string fechaProcesamiento { get; set; }
            public string numeroProtocoloAutorizacion { get; set; }
            public string estadoSet { get; set; }
            public string valorHashDEprocesado { get; set; }
            public List<ResultadosItem> resultados { get; set; }
        }

        /// <summary>
        /// Distinct from the top-level ProcesamientoAgendado in this namespace, which types its
        /// date as DateTime; code outside this class must write
        /// DocumentoElectronicoResponse.ProcesamientoAgendado to reach this one.
        /// </summary>
        public class ProcesamientoAgendado
        {
            public string tipo { get; set; }
            public string fechaEstimadaProcesamiento { get; set; }
        }

        public class OK201
        {
            public string cdc { get; set; }
            public string estado { get; set; }
            public string fechaRecepcion { get; set; }
            public string tipoEnvio { get; set; }
            public RespuestaProcesamiento respuestaProcesamiento { get; set; }
            public ProcesamientoAgendado procesamientoAgendado { get; set; }
            public int? operationId { get; set; }
            public string deGenerado { get; set; }
        }
    }

}
