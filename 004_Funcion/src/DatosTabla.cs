namespace Funcion
{
    /// <summary>
    /// Tabla de documentos electronicos: su nombre, el campo de su codigo y el de su numero
    /// (establecimiento, punto de expedicion y numero en 13 caracteres).
    /// </summary>
    public class DatosTabla
    {
        public string nombreTabla { get; set; }
        public string campoCodigo { get; set; }
        public string campoNumero { get; set; }
    }
}
