/*
 * Integration tests for Funcion's database and mail methods. Each test runs against the database
 * named by the Conexion connection string. The helpers below seed or read rows directly with
 * ADO.NET, and the tests compare those rows with what Funcion's methods write or return. xUnit
 * builds a new instance for each test, so the constructor resets CONFIGURACIONDE to one row for
 * empresa 1 before every test. Each test uses its own CODVENTA values, which NuevaVenta recreates,
 * so the tests do not depend on each other.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net.Mail;
using Xunit;

namespace Funcion.Tests
{
    /// <summary>Runs against the SQL Server and SMTP stand-ins that stubs/start.sh starts.</summary>
    public class DatosTests
    {
        private readonly Funcion fn = new Funcion();
        /// <summary>
        /// Describes VENTAS to the Funcion methods that take a DatosTabla; the column names must
        /// match the ones NuevaVenta and Venta use.
        /// </summary>
        private readonly DatosTabla ventas = new DatosTabla { nombreTabla = "VENTAS", campoCodigo = "CODVENTA", campoNumero = "NUMVENTA" };

        private static object Ejecutar(string sql, params object[] valores)
        {
            // Disposing the connection closes it, so no ABD.Cerrar call is needed here.
            using (SqlConnection cnn = new BD.ABD().Abrir())
            using (var cmd = new SqlCommand(sql, cnn))
            {
                for (int i = 0; i < valores.Length; i++)
                    cmd.Parameters.AddWithValue("@p" + i, valores[i] ?? DBNull.Value);
                return cmd.ExecuteScalar();
            }
        }

        /// <summary>
        /// campo is pasted into the SQL, so it may be a column or an expression. The result is null
        /// when the row is missing and DBNull when the value is NULL.
        /// </summary>
        private static object Venta(int codigo, string campo)
        {
            return Ejecutar("SELECT " + campo + " FROM VENTAS WHERE CODVENTA = @p0", codigo);
        }

        /// <summary>
        /// Deleting first lets a rerun insert the same code again, with only these four columns
        /// set.
        /// </summary>
        private static void NuevaVenta(int codigo, string numero, string cdc = null)
        {
            Ejecutar("DELETE FROM VENTAS WHERE CODVENTA = @p0", codigo);
            Ejecutar("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CDC) VALUES (@p0, @p1, 1, @p2)", codigo, numero, cdc);
        }

        public DatosTests()
        {
            Ejecutar("DELETE FROM CONFIGURACIONDE");
            // CANTIDADPETICIONES, ASINCPETICIONVENTA and TIPOENVIO are left NULL so that the first
            // test can check how ConfigDE fills them.
            Ejecutar("INSERT INTO CONFIGURACIONDE (CODCONFIGURACIONDE, CODEMPRESA, FAC_URL, WSSET_ONLINE, HOST, PUERTO, CREDENCIALMAIL, CREDENCIALPASSW) VALUES (9, 1, 'http://127.0.0.1:18080', 1, 'localhost', '2525', 'u', 'p')");
        }

        [Fact]
        public void ConfigDEDevuelveVacioOCeroPorLosNulos()
        {
            long empresa = 1;
            // Single fails the test unless exactly one configuration row comes back for empresa 1.
            DataRow fila = fn.ConfigDE(ref empresa).Rows.Cast<DataRow>().Single();
            Assert.Equal(9, Convert.ToInt32(fila["CODCONFIGURACIONDE"]));
            // NULL numeric columns come back as 0 and NULL ASINCPETICIONVENTA as an empty string;
            // FAC_URL and WSSET_ONLINE come back under the names URL and ENLINEA.
            Assert.Equal(0, Convert.ToInt32(fila["CANTIDADPETICIONES"]));
            Assert.Equal("", fila["ASINCPETICIONVENTA"]);
            Assert.Equal("http://127.0.0.1:18080", fila["URL"]);
            Assert.Equal(1, Convert.ToInt32(fila["ENLINEA"]));
            Assert.Equal(0, Convert.ToInt32(fila["TIPOENVIO"]));
            empresa = 2;
            // An empresa with no configuration row gives an empty table, not an exception.
            Assert.Empty(fn.ConfigDE(ref empresa).Rows);
        }

        [Fact]
        public void LecturasDeClientesYTablas()
        {
            Ejecutar("DELETE FROM CLIENTES WHERE CODCLIENTE IN (900, 901)");
            // Client 901 has no EMAIL and no CODTIPOOPERACIONDE, which makes it the rejected case
            // for both ClienteValido and Descripcion_Tabla.
            Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, EMAIL, JURIDICA, CODTIPOOPERACIONDE, CODCIUDADDE) VALUES (900, 'c@correo.example', 1, 1, 1), (901, NULL, 1, NULL, 1)");
            NuevaVenta(900, "0010010000900");
            long empresa = 1;
            fn.ConfigDE(ref empresa);
            Assert.Equal(1, fn.ClienteValido("900"));
            Assert.Equal(0, fn.ClienteValido("901"));
            Assert.Equal("c@correo.example", fn.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", 900, 1));
            // Descripcion_Tabla gives "0" both for a NULL value (901) and for a missing row (999).
            Assert.Equal("0", fn.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", 901, 1));
            Assert.Equal("0", fn.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", 999, 1));
            // The CASE yields the number 0 because the new sale has no KUDE, and that converts to
            // the same "0" as the not-found case.
            Assert.Equal("0", fn.Descripcion_Tabla("CASE WHEN KUDE IS NULL THEN 0 ELSE 1 END", "VENTAS", "CODVENTA", 900, 1));
            Assert.Equal(2, Convert.ToInt32(fn.executeScalar("SELECT COUNT(*) FROM CLIENTES WHERE CODCLIENTE >= 900")));
            DataRow correo = fn.ObtenerConfigMail(1).Rows[0];
            // The columns come back in the order PUERTO, HOST, CREDENCIALMAIL, CREDENCIALPASSW.
            Assert.Equal(new object[] { "2525", "localhost", "u", "p" }, correo.ItemArray);
            // Each read gives its connection back, so more reads than the pool holds still get one.
            foreach (Funcion[] f in Enumerable.Range(0, 101).Select(i => new[] { new Funcion(), new Funcion(), new Funcion() }).ToList())
            {
                // ToList keeps all 303 instances reachable until the loop ends, so garbage
                // collection cannot reclaim a connection that one of them left open. With the
                // SqlClient default pool size of 100, such a leak would make a later read time
                // out.
                f[0].ClienteValido("900");
                f[1].executeScalar("SELECT 1");
                f[2].ConfigDE(ref empresa);
            }
        }

        [Fact]
        public void GuardarDatosFacElectronicaGuardaLaRespuesta()
        {
            NuevaVenta(910, "0010010000910");
            fn.guardarDatosFacElectronica(910, "0144", 77, "<DE/>", " ", "OK", "UERG", ventas);
            // ID_OPERACION may be read back as int, so ints are widened to long before they are
            // compared with 77L. ESTADOSET stays NULL after this call.
            Assert.Equal(new object[] { "0144", 77L, "<DE/>", DBNull.Value, "UERG" },
                new[] { "CDC", "ID_OPERACION", "XML_FIRMADO", "ESTADOSET", "KUDE" }.Select(c => Venta(910, c)).Select(v => v is int i ? (long)i : v));
            fn.ActualizaEstadoSet("910", "GUARDADO", ventas);
            Assert.Equal("GUARDADO", Venta(910, "ESTADOSET"));
            // An empty estado writes NULL, not an empty string.
            fn.ActualizaEstadoSet("910", "", ventas);
            Assert.Equal(DBNull.Value, Venta(910, "ESTADOSET"));
        }

        [Fact]
        public void GuardarAsincronoBuscaLaFilaPorLasTresPartesDelNumero()
        {
            // Both sales have establishment 001 and number 0000123 but different expedition
            // points, 002 and 003. The call passes 1, 2 and 123, so only sale 920 matches all
            // three parts.
            NuevaVenta(920, "0010020000123");
            NuevaVenta(921, "0010030000123");
            fn.guardarDatosDocumentoElectronicoAsincrono(1, 2, 123, 1, "0155", 8, "<DE/>", "33", ventas, null);
            Assert.Equal(new object[] { "0155", "33", DBNull.Value }, new[] { Venta(920, "CDC"), Venta(920, "NUMEROLOTE"), Venta(921, "CDC") });
        }

        [Fact]
        public void GuardaEstadoSetPorCDCCortaYCambiaLasComillas()
        {
            NuevaVenta(930, "0010010000930", "0166");
            // The message is 309 characters long. MENSAJESET is expected to keep 198 of them after
            // the single quotes become double quotes: RUC "mal" is 9 characters, plus 189 x's.
            fn.guardaEstadoSetPorCDC("0166", "Rechazado", "RUC 'mal'" + new string('x', 300), ventas);
            Assert.Equal("Rechazado", Venta(930, "ESTADOSET"));
            Assert.Equal("RUC \"mal\"" + new string('x', 189), Venta(930, "MENSAJESET"));
            // A message of one space clears MENSAJESET to NULL.
            fn.guardaEstadoSetPorCDC("0166", "Aprobado", " ", ventas);
            Assert.Equal(DBNull.Value, Venta(930, "MENSAJESET"));
        }

        [Fact]
        public void UnErrorSqlLlegaAlMensajeDelMetodo()
        {
            // Dialogos closes the message box the method shows, so the call returns instead of
            // waiting on it.
            using (var dialogos = new Dialogos())
            {
                // NOEXISTE is not a table, so the SQL fails, and the method reports this in a
                // message box instead of throwing.
                fn.guardarDatosFacElectronica(1, "0", 1, "", "", "", null, new DatosTabla { nombreTabla = "NOEXISTE", campoCodigo = "COD" });
                string texto = Assert.Single(dialogos.Textos);
                // The text is "Atencion:", then the SQL error, then the method name in
                // parentheses, with each part separated by CRLF.
                Assert.StartsWith("Atencion:\r\n", texto);
                Assert.Contains("NOEXISTE", texto);
                Assert.EndsWith("\r\n(guardarDatosFacElectronica)", texto);
            }
        }

        [Fact]
        public void SendMailEntregaConCopiaYAdjunto()
        {
            string adjunto = Path.Combine(Path.GetTempPath(), "adjunto-prueba.pdf");
            File.WriteAllText(adjunto, "%PDF-1.4");
            // Lists the files already in the folder where received mail is written, so that the
            // single new .eml file can be found afterwards.
            string[] antes = Directory.GetFiles("/tmp/fe/correo");
            // Descripcion_Tabla replaces the static ABD that every Funcion instance shares, and
            // this happens before SendMail runs.
            new Funcion().Descripcion_Tabla("HOST", "CONFIGURACIONDE", "CODEMPRESA", 1, 1);
            fn.SendMail(new List<string> { "cliente@correo.example" }, "Factura 001-002-0000123", new List<string> { adjunto }, 1,
                AlternateView.CreateAlternateViewFromString("<p>Factura</p>", null, "text/html"));
            string correo = File.ReadAllText(Directory.GetFiles("/tmp/fe/correo").Except(antes).Single());
            Assert.Contains("To: cliente@correo.example", correo);
            // The Cc address appears even though the test passes no copy address.
            Assert.Contains("Cc: administracion@correo-emisor.example", correo);
            Assert.Contains("Subject: Factura 001-002-0000123", correo);
            Assert.Contains("adjunto-prueba.pdf", correo);
        }

        [Fact]
        public void SendMailSinConfiguracionFallaAlLlamador()
        {
            new Funcion().Descripcion_Tabla("HOST", "CONFIGURACIONDE", "CODEMPRESA", 1, 1);
            // Empresa 3 has no configuration row, and the IndexOutOfRangeException reaches the
            // caller rather than a message box.
            Assert.Throws<IndexOutOfRangeException>(() => fn.SendMail(new List<string> { "cliente@correo.example" }, "Factura", new List<string>(), 3,
                AlternateView.CreateAlternateViewFromString("<p>Factura</p>", null, "text/html")));
        }
    }
}
