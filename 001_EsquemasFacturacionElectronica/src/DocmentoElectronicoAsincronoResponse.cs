/*
 * Nests plain data types for a batch reply. OK201 carries the batch state, operation and batch
 * numbers, a DatosProcesamientoLote summary, and separate lists of accepted Resultado entries and
 * failed Errore entries. Nesting keeps Resultado and OK201 apart from the same names in the
 * sibling response classes.
 */
using System;
using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    public class DocmentoElectronicoAsincronoResponse
    {
        public DocmentoElectronicoAsincronoResponse()
        {
        }

        public class DatosProcesamientoLote
        {
            /// <summary>
            /// Numeric fields are nullable, so a value missing from the data stays null instead of
            /// reading as zero.
            /// </summary>
            public int? codigoRespuestaSet { get; set; }
            public string mensaje { get; set; }
            public int? tiempoProcesamiento { get; set; }
            public DateTime? fechaProcesamiento { get; set; }
            public string numeroProtocoloAutorizacion { get; set; }
        }

        /// <summary>
        /// Shares the identifying fields of Resultado (cdc, state, operation and document numbers,
        /// series, establishment and point) but has an error code and description in place of
        /// deGenerado.
        /// </summary>
        public class Errore
        {
            public string cdc { get; set; }
            public string estado { get; set; }
            public int? operationId { get; set; }
            public int? nroDocumento { get; set; }
            public string numeroSerie { get; set; }
            public int? nroEstablecimiento { get; set; }
            public int? puntodeExpedicion { get; set; }
            public string codigoError { get; set; }
            public string descripcion { get; set; }
        }

        public class Resultado
        {
            public string cdc { get; set; }
            public string estado { get; set; }
            public int? operationId { get; set; }
            public int? nroDocumento { get; set; }
            public string numeroSerie { get; set; }
            public int? nroEstablecimiento { get; set; }
            public int? puntodeExpedicion { get; set; }
            public string deGenerado { get; set; }
        }

        public class OK201
        {
            public string estado { get; set; }
            public int? operationId { get; set; }
            public int? numeroLote { get; set; }
            public DatosProcesamientoLote datosProcesamientoLote { get; set; }
            public List<Resultado> resultados { get; set; }
            public List<Errore> errores { get; set; }
        }
    }
}
