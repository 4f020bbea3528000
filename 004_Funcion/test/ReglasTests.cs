/*
 * Tests Funcion's checks and helpers that need no seeded data: the modulo-11 check digit
 * (calcular, getDV), RUC format rules, e-mail validation, the building of IN lists and the reading
 * of DataRow values. They also test the paths that Sistema reports for the assemblies. Expected
 * digits are traced by hand beside the cases.
 */
using System;
using System.Data;
using System.IO;
using Xunit;

namespace Funcion.Tests
{
    public class ReglasTests
    {
        private readonly Funcion fn = new Funcion();

        [Fact]
        public void GetDVPesaLosDigitosDesdeLaDerecha()
        {
            // Weights start at 2 on the rightmost digit: 0*2 + 8*3 = 24, 24 % 11 = 2, and 11 - 2 =
            // 9.
            Assert.Equal("9", fn.calcular("80", 11));
            // 5*2 + 4*3 + 3*4 + 2*5 + 1*6 + 8*9 = 122, 122 % 11 = 1 -> 0.
            Assert.Equal("0", fn.getDV("80012345"));
        }

        [Fact]
        public void CalcularCambiaLasLetrasPorSuCodigo()
        {
            // "a" becomes "65": 5*2 + 6*3 = 28, 28 % 11 = 6, 11 - 6 = 5.
            Assert.Equal("5", fn.calcular("a", 11));
        }

        [Fact]
        public void CalcularDaCeroConRestoMenorQueDos()
        {
            // 6*2 = 12, 12 % 11 = 1.
            Assert.Equal("0", fn.calcular("6", 11));
        }

        [Fact]
        public void CalcularVuelveAlPesoDosTrasElMaximo()
        {
            // With basemax 3 the weights run 2,3,2,3: sum 10, 11 - 10 = 1.
            Assert.Equal("1", fn.calcular("1111", 3));
        }

        /// <summary>
        /// "80012345-3" fails because getDV gives 0 for those digits. Without a hyphen the input is
        /// a format error, and an empty part on either side of the hyphen counts as having no check
        /// digit. The result comes back as the text "True" or "False".
        /// </summary>
        [Theory]
        [InlineData("80012345-0", "True", null)]
        [InlineData("80012345-3", "False", "El digito verificador del cliente es incorrecto, Verifique")]
        [InlineData("800123457", "False", "El formato del ruc del cliente es incorrecto. Verifique")]
        [InlineData("-", "False", "El cliente no posee digito verificador.")]
        [InlineData("80012345-", "False", "El cliente no posee digito verificador.")]
        public void FormatoCorrectoAplicaLasReglasDelRuc(string ruc, string esperado, string mensaje)
        {
            using (var dialogos = new Dialogos())
            {
                Assert.Equal(esperado, fn.FormatoCorrecto(ruc));
                // Each failing case shows exactly one message box with that text, and the valid
                // RUC shows none.
                Assert.Equal(mensaje == null ? new string[0] : new[] { mensaje }, dialogos.Textos);
            }
        }

        /// <summary>
        /// The test expects a dotted domain such as correo.com.py to pass. It expects an empty
        /// string, a missing @ and the .online address to fail, so the pattern does not accept
        /// every top-level domain.
        /// </summary>
        [Theory]
        [InlineData("cliente@correo.com.py", true)]
        [InlineData("", false)]
        [InlineData("cliente@correo.online", false)]
        [InlineData("cliente.correo.com", false)]
        public void IsValidEmailSigueElPatron(string correo, bool valido)
        {
            Assert.Equal(valido, fn.IsValidEmail(correo));
        }

        [Fact]
        public void CrearCondicionInUneLosValores()
        {
            var dt = new DataTable();
            dt.Columns.Add("COD", typeof(int));
            dt.Rows.Add(1);
            dt.Rows.Add(2);
            // Values are joined with a comma and CRLF, with no separator at the end. Strings are
            // used exactly as given, so any quotes must already be on them.
            Assert.Equal("1,\r\n2", fn.CrearCondicionIn(dt));
            Assert.Equal("'a',\r\n'b'", fn.CrearCondicionIn(new[] { "'a'", "'b'" }));
            // An empty list throws an ArgumentException, or a subtype of it, rather than returning
            // empty text.
            Assert.ThrowsAny<ArgumentException>(() => fn.CrearCondicionIn(new string[0]));
        }

        [Fact]
        public void PutInfoYGetRowLeenLaFila()
        {
            var dt = new DataTable();
            dt.Columns.Add("FECHA", typeof(string));
            dt.Columns.Add("NUM", typeof(string));
            var fila = dt.Rows.Add(" 2026-12-15 ", "42");
            DateTime? fecha = null;
            // The padded text still parses to the date.
            fn.putInfo(ref fecha, fila, "FECHA");
            Assert.Equal(new DateTime(2026, 12, 15), fecha);
            fila["FECHA"] = DBNull.Value;
            // DBNull sets the target to null.
            fn.putInfo(ref fecha, fila, "FECHA");
            Assert.Null(fecha);
            fecha = DateTime.Now;
            // Text that is not a date also sets the target to null and overwrites the earlier
            // value.
            fn.putInfo(ref fecha, fila, "NUM");
            Assert.Null(fecha);

            Assert.Equal("42", fn.GetRow(fila, "NUM"));
            // A column that the row lacks gives null here and 0 in the generic int form, instead
            // of throwing; the generic form converts the text "42" to 42.
            Assert.Null(fn.GetRow(fila, "OTRA"));
            Assert.Equal(42, fn.GetRow<int>(fila, "NUM"));
            Assert.Equal(0, fn.GetRow<int>(fila, "OTRA"));
        }

        [Fact]
        public void SistemaDaLasRutasDelEnsamblado()
        {
            var sistema = new Sistema();
            string aqui = Path.GetDirectoryName(typeof(ReglasTests).Assembly.Location);
            Assert.Equal(aqui, sistema.AppPath());
            // AppPath(true) appends a backslash whatever the platform's separator is.
            Assert.Equal(aqui + "\\", sistema.AppPath(true));
            // AppExeName names the assembly that holds the tests, while DLLName names the one that
            // holds Funcion.
            Assert.Equal(Path.GetFileName(typeof(ReglasTests).Assembly.Location), sistema.AppExeName());
            Assert.Equal("Funcion.dll", sistema.DLLName());
            Assert.Equal(typeof(Funcion).Assembly.Location, sistema.DLLName(true));
            Assert.Equal(Path.GetDirectoryName(typeof(Funcion).Assembly.Location) + "\\", sistema.DLLPath(true));
        }
    }
}
