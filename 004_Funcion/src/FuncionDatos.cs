using System;
using System.Data.SqlClient;
using Microsoft.VisualBasic.CompilerServices;

namespace Funcion
{
    public partial class Funcion
    {
        private SqlConnection cnn;
        // Shared by every instance: it holds a connection maker from the start, and the methods
        // that open their own connection give it a new one.
        private static BD.ABD ser = new BD.ABD();
        private string sql;
        private SqlCommand cmd;
        private SqlDataAdapter da;

        /// <summary>
        /// Text of campo (a column or an expression) in the row of tabla whose campoClave equals
        /// valor; "0" when there is no such row or the value is NULL.
        /// </summary>
        public string Descripcion_Tabla(string campo, string tabla, string campoClave, object valor, long empresa)
        {
            ser = new BD.ABD();
            SqlConnection cnn2 = ser.Abrir();
            try
            {
                var comando = new SqlCommand("SELECT " + campo + " FROM " + tabla + " WHERE " + campoClave + " = @valor", cnn2);
                comando.Parameters.AddWithValue("@valor", valor ?? DBNull.Value);
                object dato = comando.ExecuteScalar();
                return dato == null || dato is DBNull ? "0" : Conversions.ToString(dato);
            }
            finally
            {
                ser.Cerrar(ref cnn2);
            }
        }

        // Colours are stored as the number that RGB gives: red + green * 256 + blue * 65536.
        public int ColorRed(string color) { return (int)(Conversions.ToLong(color) % 256); }

        public int ColorGreen(string color) { return (int)(Conversions.ToLong(color) / 256 % 256); }

        public int ColorBlue(string color) { return (int)(Conversions.ToLong(color) / 65536 % 256); }
    }
}
