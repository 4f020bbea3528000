/*
 * Nests plain data types for a batch lookup and its result. ConsultaLote carries the batch number
 * and RespuestaLote wraps one. OK201 holds the batch reply code, message, optional process date
 * and a list of per-document RespuestaProcesamiento entries, each with its own Resultado list. The
 * outer class has no members of its own and only scopes these names.
 */
using System;
using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    public class ConsultaDocumentoElectronico
    {
        public ConsultaDocumentoElectronico()
        {
        }

        public class ConsultaLote
        {
            public string numeroLote { get; set; }
        }

        public class RespuestaLote
        {
            /// <summary>
            /// This is the only constructor, so a RespuestaLote cannot be created without passing a
            /// ConsultaLote; a null argument is stored as given.
            /// </summary>
            public RespuestaLote(ConsultaLote consultaLote)
            {
                this.consultaLote = consultaLote;
            }

            public ConsultaLote consultaLote { get; set; }
        }

        public class RespuestaProcesamiento
        {
            public string cdc { get; set; }
            public string estadoSet { get; set; }
            public int? codAutorizacion { get; set; }
            public List<Resultado> resultados { get; set; }
        }

        public class Resultado
        {
            public string codigoInSifen { get; set; }
            public string mensaje { get; set; }
            public int? codigoSet { get; set; }
            public string mensajeSet { get; set; }
            public string ayuda { get; set; }
        }

        public class OK201
        {
            public string codigoRespuestaLote { get; set; }
            public string mensajeRespuestaLote { get; set; }
            public DateTime? fechaProcesoLote { get; set; }
            public List<RespuestaProcesamiento> respuestaProcesamiento { get; set; }
        }
    }
}
