using MySqlConnector;
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Mail;
using System.Text;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Correo del manifiesto de embarque de un batch (WarehouseEmbarque, paquetería CASTORES).
    /// Servidor, puerto, remitente y cuenta salen de m_configuration (SMTP_HOST, SMTP_PORT,
    /// SMTP_FROM, SMTP_USER y SMTP_PASSWORD; sin usuario no se autentica) y los destinatarios de
    /// MAIL_MANIFIESTO_TO (separados por "|"); el usuario que cierra el batch va con copia.
    /// El cuerpo lista las guías del batch y se adjunta C:\MerchantExport\manifiesto_batch.csv si se puede leer.
    /// </summary>
    public class clsSendMail
    {
        /// <summary>False si el correo no se pudo enviar (el cierre del batch sigue).</summary>
        public bool Sendmail(string asunto, string user_id, string batch)
        {
            try
            {
                clsConexion conc = new clsConexion();
                DataTable guias = conc.TraeDataTable("SELECT a.tracking_number, b.carrier_name, c.reference, a.date_created FROM shipment_manifest AS a " +
                                                     "INNER JOIN carrier AS b ON a.carrier_id = b.carrier_id INNER JOIN warehouse AS c ON a.warehouse_id = c.warehouse_id " +
                                                     "WHERE a.batch = @batch ORDER BY a.date_created;",
                    new MySqlParameter[] { new MySqlParameter("@batch", batch) }, CommandType.Text);
                DataTable usuario = conc.TraeDataTable("SELECT email, user_fullname FROM `user` WHERE user_id = @user_id;",
                    new MySqlParameter[] { new MySqlParameter("@user_id", user_id) }, CommandType.Text);

                MailMessage mensaje = new MailMessage();
                mensaje.From = new MailAddress(clsConfiguracion.Valor("SMTP_FROM"));
                foreach (string para in clsConfiguracion.Valor("MAIL_MANIFIESTO_TO").Split('|').Select(s => s.Trim()).Where(s => s.Length > 0))
                    mensaje.To.Add(para);
                if (usuario.Rows.Count > 0 && usuario.Rows[0]["email"].ToString().Trim() != "")
                    mensaje.CC.Add(usuario.Rows[0]["email"].ToString().Trim());
                mensaje.Subject = asunto;

                StringBuilder cuerpo = new StringBuilder();
                cuerpo.AppendLine("Manifiesto del batch " + batch + ": " + guias.Rows.Count + " guia(s).");
                if (usuario.Rows.Count > 0)
                    cuerpo.AppendLine("Cerrado por: " + usuario.Rows[0]["user_fullname"]);
                cuerpo.AppendLine();
                foreach (DataRow r in guias.Rows)
                    cuerpo.AppendLine(r["tracking_number"] + "\t" + r["carrier_name"] + "\t" + r["reference"] + "\t" + r["date_created"]);
                mensaje.Body = cuerpo.ToString();

                try
                {
                    mensaje.Attachments.Add(new Attachment("C:\\MerchantExport\\manifiesto_" + batch + ".csv"));
                }
                catch (IOException)
                {
                }

                using (SmtpClient smtp = new SmtpClient(clsConfiguracion.Valor("SMTP_HOST"), int.Parse(clsConfiguracion.Valor("SMTP_PORT"))))
                {
                    string cuenta = clsConfiguracion.Valor("SMTP_USER");
                    if (cuenta != "")
                        smtp.Credentials = new NetworkCredential(cuenta, clsConfiguracion.Valor("SMTP_PASSWORD"));
                    smtp.Send(mensaje);
                }
                mensaje.Dispose();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
