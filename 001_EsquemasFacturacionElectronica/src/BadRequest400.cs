/*
 * Groups four settable strings, a code, a message, a type and a user message, with no logic or
 * validation.
 */
namespace EsquemasFacturacionElectronica
{
    public class BadRequest400
    {
        public string code { get; set; }
        public string message { get; set; }
        public string type { get; set; }
        public string userMesagge { get; set; }

    }


}
