/*
 * Helpers for electronic documents: reading DataRow values with fallbacks, computing and checking
 * a modulo-11 check digit, reading per-company settings from CONFIGURACIONDE, writing CDC, signed
 * XML, KUDE and status back to a document table, and sending mail. The table and key column for
 * the updates come from a DatosTabla argument, so one method serves several document tables. The
 * database methods share the fields ser, cnn, cmd, sql and da, and each call overwrites them.
 * ConfigDE and the update methods put a new BD.ABD in ser, while ClienteValido, executeScalar and
 * ObtenerConfigMail use whatever ser already holds. Errors in the update methods and
 * ObtenerConfigMail are shown in a message box and not rethrown.
 */
using System;
using System.Windows;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlClient;
using System.Security.Cryptography;
using System.Text;
using System.Collections.Generic;
using System.Linq;
using System.Net.NetworkInformation;
using System.Net.Mail;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Funcion
{
    public partial class Funcion
    {
        /// <summary>
        /// Este metodo recibe una variable que puede ser de tipo date null y tomar valores diferente a null y un datarow y el index,
        /// utilizado para controlar los tipos de valores .
        /// </summary>
        public void putInfo(ref DateTime? val, DataRow row, string index)
        {
            // A DBNull value gives null; anything else is turned to text, trimmed and converted
            // with VB date rules. A missing column or unparsable text also lands in the catch and
            // yields null, so callers never get an exception here.
            try
            {
                if (Information.IsDBNull(row[index]))
                {
                    val = null;
                }
                else
                {
                    val = Conversions.ToDate(Conversions.ToString(row[index]).Trim());
                }
            }

            catch (Exception e)
            {
                val = null;
            }
        }

        /// <summary>
        /// Returns the column value as text, or null when the lookup or conversion throws.
        /// </summary>
        public string GetRow(DataRow row, string index)
        {
            try
            {
                return Conversions.ToString(row[index]);
            }

            catch (Exception ex)
            {
                return default(string);
            }
        }

        /// <summary>
        /// Generic form of GetRow using VB conversion to T; on any failure it returns default(T),
        /// for example 0 for int or null for a reference type.
        /// </summary>
        public T GetRow<T>(DataRow row, string index)
        {
            try
            {
                return Conversions.ToGenericParameter<T>(row[index]);
            }

            catch (Exception ex)
            {
                return default(T);
            }
        }

        /// <summary>
        /// Computes a modulo-11 check digit. Letters are first replaced by the character code of
        /// their uppercase form, so "A1" becomes "651", while digits are kept. The digits are then
        /// weighted from the right with 2, 3, and so on up to basemax, then 2 again. The weighted
        /// digits are summed, and the sum's remainder mod 11 decides the result.
        /// </summary>
        public string calcular(string numero, int basemax)
        {
            long codigo;
            string numero1 = "";
            for (int i = 1; i <= Strings.Len(numero); i++)
            {
                string temp = Strings.Mid(numero, i, 1);
                codigo = Strings.Asc(Strings.UCase(temp));
                // Codes 48 to 57 are the digits 0 to 9; any other character, lowercase letters and
                // hyphens included, is appended as its decimal code, which adds two or three
                // digits.
                if (!(codigo >= 48 && codigo <= 57))
                {
                    numero1 += Conversions.ToString(codigo);
                }
                else
                    numero1 += temp;
            }
            double sumatoria;
            int contador = 2;
            double contador2 = 0;

            // Walks numero1 from its last character; for "123" with basemax 11 the sum is 3*2 +
            // 2*3 + 1*4 = 16.
            for (int i = Strings.Len(numero1); i >= 1; i--)
            {
                // With basemax 11 the weights run 2 to 11, and the eleventh digit from the right
                // gets weight 2 again.
                if (contador > basemax)
                {
                    contador = 2;
                }

                double dato = Conversion.Val(Strings.Mid(numero1, i, 1));
                contador2 = contador2 + dato * contador;
                contador = contador + 1;
            }


            // Continuing the example, 16 % 11 = 5 and the result is 11 - 5 = 6. Remainders 0 and 1
            // give 0, so the result is always a single digit 0 to 9.
            double resto = contador2 % 11;
            if (resto > 1)
            {
                sumatoria = 11 - resto;
            }
            else
            {
                sumatoria = 0;
            }
            return Conversions.ToString(sumatoria);
        }

        /// <summary>
        /// Funcion que devuelve el DV de un RUC sin formato<br />
        /// Parametros: numero RUC sin formato<br />
        /// </summary>
        public string getDV(string RUC)
        {
            // Base 11 lets the weights reach 11 before cycling back to 2.
            return calcular(RUC, 11);
        }
       

        /// <summary>
        /// Función que verifica que se cumplan las reglas en el formato de RUC<br />
        /// Parametros: RUC con digito verificador<br />
        /// Valores de retorno:<br />
        /// - True: El RUC con formato pasa las reglas de validacion<br />
        /// - False: El RUC no pasa las reglas de formato<br />
        /// </summary>
        public string FormatoCorrecto(string datoRuc)
        {
            string caracteresInvalidos = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + '\b' + "\r" + ' ';
            string ruc;
            string dvVerif; string dv;
            //Separo el ruc del dv
            if (datoRuc.LastIndexOf("-") + 1 > 0)
            {
                // Everything before the last hyphen is the number to check, so any earlier hyphen
                // stays in it and calcular turns it into its character code.
                ruc = datoRuc.Substring(0, datoRuc.LastIndexOf("-"));
                //VAlido si el ruc tiene guion e indica digito verificador
                if (datoRuc.LastIndexOf("-") + 1 < Strings.Len(datoRuc.Trim()))
                {
                    //digito verificador a comparar
                    dvVerif = datoRuc.Substring(datoRuc.LastIndexOf("-") + 1, 1);
                    //digito verificador que se genera
                    dv = getDV(ruc);
                    //comparo ambos DV
                    if (dv != dvVerif) {
                        // Reached when the one character after the last hyphen differs from getDV
                        // of the part before it; for example "123-7" fails because getDV("123") is
                        // "6".
                        Interaction.MsgBox("El digito verificador del cliente es incorrecto, Verifique", MsgBoxStyle.Information, null);
                        // The result is the text form of a bool, "False" or "True", not a bool
                        // itself.
                        return Conversions.ToString(false);
                    }
                }
            }
            else
            {
                // Input with no hyphen at all is rejected before any check digit is computed.
                Interaction.MsgBox("El formato del ruc del cliente es incorrecto. Verifique", MsgBoxStyle.Information, null);
                return Conversions.ToString(false);
            }
            var digitos = datoRuc.Trim().Length;

            // A last hyphen at the end of the trimmed RUC (or a RUC that is only "-") means no check
            // digit follows it.
            if (Strings.InStrRev(datoRuc.Trim(), "-") == digitos)
            {
                Interaction.MsgBox("El cliente no posee digito verificador.", MsgBoxStyle.Information, null);
                return Conversions.ToString(false);
            }
            // Example: "123-6" passes both checks, since its last hyphen is at position 4 of 5 and
            // the digit matches.
            return Conversions.ToString(true);
        }

        /// <summary>
        /// Verificar que el cliente sea valido para emitir factura electronica
        /// </summary>
        public short ClienteValido(string codcliente)
        {
            // The connection comes from the shared ser object and is closed once the value is read.
            cnn = ser.Abrir();
            // The CASE yields 1 only when JURIDICA, CODTIPOOPERACIONDE and CODCIUDADDE are all set
            // for the client, otherwise 0.
            sql = "SELECT CASE WHEN JURIDICA IS NULL THEN 0 WHEN CODTIPOOPERACIONDE IS NULL THEN 0 WHEN CODCIUDADDE IS NULL THEN 0 ELSE 1 END FROM CLIENTES WHERE CODCLIENTE = @codcliente";
            cmd = new SqlCommand(sql, cnn);
            cmd.Parameters.AddWithValue("@codcliente", (object)codcliente ?? DBNull.Value);
            try
            {
                // ExecuteScalar reads the first column of the first row; the finally hands the
                // connection to ser.Cerrar even if the conversion throws.
                return Conversions.ToShort(cmd.ExecuteScalar());
            }
            finally
            {
                ser.Cerrar(ref cnn);
            }
        }

        /// <summary>
        /// Runs the given SQL text as is on a newly opened connection and returns the first column
        /// of the first row. The connection is closed afterwards.
        /// </summary>
        public object executeScalar(string _sql)
        {
            // Uses the ser object this instance already holds; unlike ConfigDE it does not create
            // one.
            cnn = ser.Abrir();
            sql = _sql;
            cmd = new SqlCommand(sql, cnn);
            try
            {
                return cmd.ExecuteScalar();
            }
            finally
            {
                ser.Cerrar(ref cnn);
            }
        }

        /// <summary>
        /// Loads the CONFIGURACIONDE row of the given company into a table named "DE". ISNULL puts
        /// empty strings or 0 in place of NULL, and FAC_URL, WSSET_ONLINE and ENVIOASINCRONICO are
        /// renamed URL, ENLINEA and TIPOENVIO, so readers must use those names. empresa is passed
        /// by ref but not changed.
        /// </summary>
        public DataTable ConfigDE(ref long empresa)
        {
            // dt stays null until Fill succeeds, so an error makes the method return null, while a
            // company with no configuration gives an empty table.
            DataTable dt = default;
            DataTable dtDocElectronico = new DataTable("DE");
            // A fresh BD.ABD replaces ser, and ClienteValido, executeScalar and ObtenerConfigMail
            // use it if they are called afterwards.
            ser = new BD.ABD();
            cnn = ser.Abrir();
            try
            {
                sql = @" SELECT C.CODCONFIGURACIONDE AS CODCONFIGURACIONDE, 
 ISNULL(CANTIDADPETICIONES,0) AS CANTIDADPETICIONES,
 ISNULL(CANTIDADREINTENTOS,0) AS CANTIDADREINTENTOS,
 ISNULL(ASINCPETICIONVENTA,'') AS ASINCPETICIONVENTA,
 ISNULL(ASINCRESPUESTAVENTA,'') AS ASINCRESPUESTAVENTA,
 ISNULL(ASINCPETICIONNOTACR,'') AS ASINCPETICIONNOTACR,
 ISNULL(ASINCRESPUESTANOTACR,'') AS ASINCRESPUESTANOTACR,
 ISNULL(ASINCPETICIONNOTADE,'') AS ASINCPETICIONNOTADE,
 ISNULL(ASINCRESPUESTANOTADE,'') AS ASINCRESPUESTANOTADE,
 ISNULL(ASINCPETICIONREMISION,'') AS ASINCPETICIONREMISION,
 ISNULL(ASINCRESPUESTAREMISION,'') AS ASINCRESPUESTAREMISION,
 ISNULL(SINCPETICIONVENTA,'') AS SINCPETICIONVENTA,
 ISNULL(SINCPETICIONNOTACR,'') AS SINCPETICIONNOTACR,
 ISNULL(SINCPETICIONNOTADE,'') AS SINCPETICIONNOTADE,
 ISNULL(SINCPETICIONREMISION,'') AS SINCPETICIONREMISION,
 ISNULL(DIRECCIONRUC,'') AS DIRECCIONRUC,
 ISNULL(DIRECCIONKUDE,'') AS DIRECCIONKUDE,
 ISNULL(DIRECCIONCDC,'') AS DIRECCIONCDC,
 ISNULL(PUERTO,'') AS PUERTO,
 ISNULL(HOST,'') AS HOST,
 ISNULL(CREDENCIALMAIL,'') AS CREDENCIALMAIL,
 ISNULL(FAC_URL,'') AS URL, ISNULL(WSSET_ONLINE, 0) AS ENLINEA,
 ISNULL(CREDENCIALPASSW,'') AS CREDENCIALPASSW, ISNULL(ENVIOASINCRONICO,0)TIPOENVIO
 FROM CONFIGURACIONDE C 
 WHERE C.CODEMPRESA = " + Conversions.ToString(empresa);

                cmd = new SqlCommand();
                cmd.Connection = cnn;
                cmd.CommandText = sql;
                da = new SqlDataAdapter(cmd);
                da.Fill(dtDocElectronico);
                dt = dtDocElectronico;
            }

            catch (Exception ex)
            {
                return dt;
            }

            finally
            {
                // Runs on success and on error, before either return.
                ser.Cerrar(ref cnn);
            }

            return dt;
        }

        /// <summary>
        /// Stores CDC, operation id, signed XML, status and KUDE on the row of
        /// datosTabla.nombreTabla whose column datosTabla.campoCodigo equals codigo.
        /// </summary>
        public void guardarDatosFacElectronica(long codigo, string cdc, long id_operacion, string deGenerado, string estado, string estadoIngenia, string kuDE, DatosTabla datosTabla)
        {
            // A blank status is saved as NULL rather than an empty string; estado must not be null
            // because Trim is called on it.
            if (estado.Trim() == "")
                estado = null;

            ser = new BD.ABD();
            // A local connection is used here and closed directly with Close in the finally, not
            // through ser.Cerrar.
            SqlConnection cnn2 = ser.Abrir();
            sql = "UPDATE " + datosTabla.nombreTabla + " SET CDC = @cdc, " + "\r\n" + "ID_OPERACION = " + Conversions.ToString(id_operacion) + ", XML_FIRMADO = @deGenerado, " + "\r\n" + "ESTADOSET = @estado , KUDE = @kuDE " + "\r\n" + "WHERE " + datosTabla.campoCodigo + " =" + Conversions.ToString(codigo);
            try
            {
                cmd = new SqlCommand(sql, cnn2);
                // Null cdc and XML are stored as empty strings, while a null KUDE is stored as
                // NULL.
                cmd.Parameters.AddWithValue("@cdc", cdc ?? "");
                cmd.Parameters.AddWithValue("@deGenerado", deGenerado ?? "");
                cmd.Parameters.AddWithValue("@estado", estado == null ? (object)DBNull.Value : estado);
                cmd.Parameters.AddWithValue("@kuDE", (object)kuDE ?? DBNull.Value);
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                // The error is shown with the method name and not rethrown, so the method returns
                // normally either way.
                Interaction.MsgBox("Atencion:\r\n" + ex.Message + "\r\n(guardarDatosFacElectronica)", MsgBoxStyle.OkOnly, null);
            }
            finally
            {
                cnn2.Close();
                cmd.Dispose();
            }
        }

        /// <summary>
        /// Sets only the status column of the row whose key equals codigo; both the key and the
        /// message go in as parameters.
        /// </summary>
        public void ActualizaEstadoSet(string codigo, string Mensaje, DatosTabla datosTabla)
        {
            // A blank message is stored as NULL.
            if (Mensaje.Trim() == "")
                Mensaje = null;

            ser = new BD.ABD();
            SqlConnection cnn2 = ser.Abrir();
            sql = "UPDATE " + datosTabla.nombreTabla + " SET ESTADOSET = @mensaje " + "\r\n" + "WHERE " + datosTabla.campoCodigo + "  = @codigo";
            try
            {
                cmd = new SqlCommand(sql, cnn2);
                cmd.Parameters.AddWithValue("@mensaje", Mensaje == null ? (object)DBNull.Value : Mensaje);
                cmd.Parameters.AddWithValue("@codigo", codigo ?? "");
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                Interaction.MsgBox("Atencion:\r\n" + ex.Message + "\r\n(ActualizaEstadoSet)", MsgBoxStyle.OkOnly, null);
            }
            finally
            {
                cnn2.Close();
                cmd.Dispose();
            }
        }

        /// <summary>
        /// Saves submission results for a document found by its number instead of its key, and also
        /// records the lot number.
        /// </summary>
        public void guardarDatosDocumentoElectronicoAsincrono(short nroEstablecimiento, short ptoExpedicion, int nroDoc, int codcomprobante, string cdc, long id_operacion, string deGenerado, string numeroLote, DatosTabla datosTabla, string kuDE)
        {
            ser = new BD.ABD();
            SqlConnection cnn2 = ser.Abrir();
            // The number column is read as 3 digits of establishment, 3 of expedition point and 7
            // of document number, each cast to integer so leading zeros do not matter:
            // "0010020000123" matches 1, 2 and 123. CODCOMPROBANTE must match as well.
            sql = "UPDATE " + datosTabla.nombreTabla + " SET CDC = @cdc, " + "\r\n" + "ID_OPERACION = " + Conversions.ToString(id_operacion) + ", XML_FIRMADO = @deGenerado, " + "\r\n" + "NUMEROLOTE = @numeroLote, KUDE = @kuDE " + "\r\n" + "WHERE CAST(SUBSTRING(" + datosTabla.campoNumero + ",1,3) AS Integer)/*SUCURSAL*/ = '" + Conversions.ToString(nroEstablecimiento) + "' AND  " + "\r\n" + "CAST(SUBSTRING(" + datosTabla.campoNumero + ",4,3) AS Integer)/*PTOEXPEDICION*/ = '" + Conversions.ToString(ptoExpedicion) + "' AND " + "\r\n" + "CAST(SUBSTRING(" + datosTabla.campoNumero + ",7,7) AS Integer)/*ULTIMOS 7 DIGITOS*/ = '" + Conversions.ToString(nroDoc) + "'  " + "\r\n" + "AND CODCOMPROBANTE = " + Conversions.ToString(codcomprobante);
            try
            {
                cmd = new SqlCommand(sql, cnn2);
                cmd.Parameters.AddWithValue("@cdc", cdc ?? "");
                cmd.Parameters.AddWithValue("@deGenerado", deGenerado ?? "");
                cmd.Parameters.AddWithValue("@numeroLote", numeroLote ?? "");
                cmd.Parameters.AddWithValue("@kuDE", (object)kuDE ?? DBNull.Value);
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                Interaction.MsgBox("Atencion:\r\n" + ex.Message + "\r\n(guardarDatosFacElectronicaAsincrono)", MsgBoxStyle.OkOnly, null);
            }
            finally
            {
                cnn2.Close();
                cmd.Dispose();
            }
        }

        /// <summary>
        /// Saves status and message on every row of the table whose cdc equals the given one.
        /// </summary>
        public void guardaEstadoSetPorCDC(string cdc, string estadoSet, string MensajeSet, DatosTabla datosTabla)
        {
            if (MensajeSet.Trim() == "")
                MensajeSet = null;
            else
            {
                // Messages over 198 characters keep only their first 198, and single quotes become
                // double quotes before storing.
                if (MensajeSet.Length > 198)
                    MensajeSet = MensajeSet.Substring(0, 198);
                MensajeSet = MensajeSet.Replace("'", "\"");
            }

            ser = new BD.ABD();
            SqlConnection cnn2 = ser.Abrir();
            sql = "UPDATE " + datosTabla.nombreTabla + " SET MENSAJESET = @mensajeSet,  estadoSet = @estadoSet/*, KUDE =   & kuDE & */ " + "\r\n" + "WHERE cdc = @cdc";
            try
            {
                cmd = new SqlCommand(sql, cnn2);
                cmd.Parameters.AddWithValue("@mensajeSet", MensajeSet == null ? (object)DBNull.Value : MensajeSet);
                cmd.Parameters.AddWithValue("@estadoSet", estadoSet ?? "");
                cmd.Parameters.AddWithValue("@cdc", cdc ?? "");
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                Interaction.MsgBox("Atencion:\r\n" + ex.Message + "\r\n(guardaEstadoSetPorCDC)", MsgBoxStyle.OkOnly, null);
            }
            finally
            {
                cnn2.Close();
                cmd.Dispose();
            }
        }

        /// <summary>
        /// Notifica por correo
        /// </summary>
        /// <param name="Destinatarios">Correos Electronicos de los Destinatarios</param>
        /// <param name="Asunto">Asunto del correo electronico</param>
        /// <param name="adjuntos">Archivos adjuntos</param>
        /// <param name="EmpCodigo">Codigo de la empresa cuya configuracion de correo se utiliza</param>
        /// <param name="alternateView">Cuerpo del correo electronico</param>
        public bool SendMail(List<string> Destinatarios, string Asunto, List<string> adjuntos, short EmpCodigo, AlternateView alternateView)
        {
            var smtp = new SmtpClient();
            var mensaje = new MailMessage();
            // The company's first configuration row supplies port, host and credentials; with no
            // row, Rows[0] throws before anything is sent.
            DataTable dtConfiguracionMail = ObtenerConfigMail(EmpCodigo);
            smtp.Port = Conversions.ToInteger(dtConfiguracionMail.Rows[0]["PUERTO"]);
            smtp.Host = Conversions.ToString(dtConfiguracionMail.Rows[0]["HOST"]);
            smtp.Credentials = new System.Net.NetworkCredential(Conversions.ToString(dtConfiguracionMail.Rows[0]["CREDENCIALMAIL"]), Conversions.ToString(dtConfiguracionMail.Rows[0]["CREDENCIALPASSW"]));
            smtp.EnableSsl = true;
            // 300000 ms gives a five-minute send timeout, and SSL is always on.
            smtp.Timeout = 300000;

            foreach (string item in adjuntos)
            {
                // Each entry is a file path opened as an attachment.
                Attachment attachment = new Attachment(item);
                mensaje.Attachments.Add(attachment);
            }

            foreach (string _destinatario in Destinatarios)
                mensaje.To.Add(_destinatario);
            // Sender and copy address are fixed, so each message also goes to that copy address
            // besides the listed recipients.
            mensaje.From = new MailAddress("administracion@correo-emisor.example", "Emisor de Facturas");
            mensaje.Subject = Asunto;
            mensaje.CC.Add("administracion@correo-emisor.example");
            mensaje.AlternateViews.Add(alternateView);
            mensaje.IsBodyHtml = true;
            mensaje.Priority = MailPriority.Normal;
            // The message (with its attachments and views) and the client are disposed whether or
            // not Send throws.
            try
            {
                smtp.Send(mensaje);
            }
            finally
            {
                mensaje.Dispose();
                smtp.Dispose();
            }
            // Reached only after Send succeeds; if Send throws, the exception propagates, so the
            // method never returns false.
            alternateView.Dispose();
            return true;
        }

        /// <summary>
        /// Obtiene configuracion de correo electronico
        /// </summary>
        public DataTable ObtenerConfigMail(long codempresa)
        {
            // Uses the ser object already held. An error is shown in a message box and the table,
            // possibly empty, is still returned, and with no rows SendMail then fails on Rows[0].
            DataTable dtint = new DataTable();
            SqlConnection ocnn = ser.Abrir();
            sql = @"SELECT ISNULL(PUERTO,'')PUERTO ,ISNULL(	HOST,'') HOST,ISNULL(	CREDENCIALMAIL,'') CREDENCIALMAIL,ISNULL(	CREDENCIALPASSW,'')CREDENCIALPASSW 
 FROM CONFIGURACIONDE CDE 
 WHERE  CDE.CODEMPRESA = " + Conversions.ToString(codempresa);
            try
            {
                cmd = new SqlCommand();
                cmd.Connection = ocnn;
                cmd.CommandText = sql;
                da = new SqlDataAdapter(cmd);
                da.Fill(dtint);
            }

            catch (Exception ex)
            {
                Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
            }

            finally
            {
                ser.Cerrar(ref ocnn);
            }

            return dtint;
        }

        public bool IsValidEmail(string email)
        {
            // A null email counts as empty, so it is not valid.
            if (string.IsNullOrEmpty(email))
                return false;
            else // Return true if email is in valid email format.
            {
                // Accepts word characters, dot, underscore, percent and hyphen before the @, then
                // a domain containing at least one dot and ending in 2 to 4 letters, so an ending
                // ".com" or ".info" passes and ".museum" fails.
                System.Text.RegularExpressions.Regex regexObj = new System.Text.RegularExpressions.Regex("^[\\w._%-]+@[\\w.-]+\\.[a-zA-Z]{2,4}$");
                System.Text.RegularExpressions.Match matchResult = regexObj.Match(email);
                // A failed match has no captures, so this tests whether the whole string matched.
                return matchResult.Captures.Count != 0;
            }
        }

        /// <summary>
        /// Joins the first column of every row as "value,\r\n" and cuts at the last comma, so rows
        /// 5 and 7 give "5,\r\n7". With no rows there is no comma, LastIndexOf returns -1 and
        /// Substring throws ArgumentOutOfRangeException.
        /// </summary>
        public string CrearCondicionIn(DataTable dt)
        {
            StringBuilder strb = new StringBuilder();
            for (int i = 0; i < dt.Rows.Count; i++)
                strb.Append(dt.Rows[i][0]).Append(",").Append("\r\n");
            string condicion = strb.ToString();
            return condicion.Substring(0, condicion.LastIndexOf(","));
        }

        /// <summary>
        /// Same joining for a string array; an empty array throws the same way.
        /// </summary>
        public string CrearCondicionIn(string[] dt)
        {
            StringBuilder strb = new StringBuilder();
            for (int i = 0; i < dt.Length; i++)
                strb.Append(dt[i]).Append(",").Append("\r\n");
            string condicion = strb.ToString();
            return condicion.Substring(0, condicion.LastIndexOf(","));
        }

    }
}
