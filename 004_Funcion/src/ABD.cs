using System.Configuration;
using System.Data.SqlClient;

namespace BD
{
    /// <summary>
    /// Acceso a la base de datos: la cadena de conexion "Conexion" del archivo de configuracion del programa.
    /// </summary>
    public class ABD
    {
        public SqlConnection Abrir()
        {
            SqlConnection cnn = new SqlConnection(ConfigurationManager.ConnectionStrings["Conexion"].ConnectionString);
            cnn.Open();
            return cnn;
        }

        public void Cerrar(ref SqlConnection cnn)
        {
            if (cnn != null)
                cnn.Close();
        }
    }
}
