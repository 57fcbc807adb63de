/*
 * Confirms a shipment with the Dramelio API, turning every failure into the string "ALERT" rather
 * than an exception. ConfirmDramelio builds the confirm URL from m_configuration and gets a
 * tracking link from the carrier table through URLTraking. It then fetches a fresh bearer token
 * from TokenDramelio and posts a single item with its quantity and an invoice number.
 */
using MerchantBLLWPF.Services;
using MySqlConnector;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Data;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    public class mdlDramelio
    {
        /// <summary>
        /// Reads four m_configuration rows and posts a login request. It returns access_token from
        /// a 200 response; any other status, a missing row or an exception gives null.
        /// </summary>
        public string TokenDramelio()
        {
            clsConexion conc = new clsConexion();

            try
            {
                DataTable dtUser = conc.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'USERNAME_DRAMELIO';", new MySqlParameter[0], CommandType.Text);
                string user = dtUser.Rows[0]["value"].ToString();

                DataTable dtPassword = conc.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'PASSWORD_DRAMELIO';", new MySqlParameter[0], CommandType.Text);
                string password = dtPassword.Rows[0]["value"].ToString();

                DataTable dtAuth = conc.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'AUTHORIZATION_DRAMELIO';", new MySqlParameter[0], CommandType.Text);
                string auth = dtAuth.Rows[0]["value"].ToString();


                DataTable dtURL = conc.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_DRAMELIO_URL';", new MySqlParameter[0], CommandType.Text);
                // The endpoint is a template. A stored value like "...?u=@user&p=@password" with
                // user U and password P becomes "...?u=U&p=P". The values are inserted as read,
                // with no encoding.
                string urlBase = dtURL.Rows[0]["value"].ToString();

                //remplazamos el endpoint con sus claves
                string url = urlBase.Replace("@user", user).Replace("@password", password);

                #region headers_key
                Dictionary<string, string> Headers = new Dictionary<string, string>
                 {
                   {"Authorization", auth},
                 };


                // The stored Authorization value is sent exactly as configured, with no "Bearer"
                // prefix added.
                var response = UtilsHelper.ApiManager(url, Method.POST, Headers, null, null);
                #endregion

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    ResponseToken_Dramelio result = JsonConvert.DeserializeObject<ResponseToken_Dramelio>(response.Content);
                    return result.access_token;
                }
                else
                    return null;
            }
            catch (Exception e)
            {
                return null;
            }
        }

        /// <summary>
        /// reference fills the order id in the URL, and so builds the invoice number: so "1005"
        /// gives "inv-1005". It returns "OK" only on HTTP 200.
        /// </summary>
        public string ConfirmDramelio(string tracking, string carrier_name, string reference, int qty, string item_id, string so)
        {
            clsConexion conc = new clsConexion();

            try
            {
                DataTable dtURL = conc.TraeDataTable("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_DRAMELIO_CONFIRM';", new MySqlParameter[0], CommandType.Text);
                string urlBase = dtURL.Rows[0]["value"].ToString();
                string url = urlBase.Replace("@order_id", reference);

                //Obtenemos la url del tracking URL
                string tracking_url = URLTraking(tracking, carrier_name);

                //Obtenemos el Token
                string token = TokenDramelio();

                // courier is fixed to "LORMELIX" whatever carrier_name is; carrier_name only
                // chooses the tracking link template.
                RequestConfirm_Dramelio req = new RequestConfirm_Dramelio
                {
                    courier = "LORMELIX",
                    trackingUrl = tracking_url,
                    trackingNumber = tracking,
                    items = new List<Item>
                           {
                               new Item{id = item_id, quantity = qty}
                           },
                    invoiceNumber = "inv-" + so
                };



                #region headers_key
                // If TokenDramelio returned null, the concatenation leaves the header as "Bearer "
                // and the request is still sent.
                Dictionary<string, string> Headers = new Dictionary<string, string>
                 {
                       {"Authorization","Bearer " + token},
                       {"Accept","application/json"}
                 };
                #endregion


                var response = UtilsHelper.ApiManager(url, Method.POST, Headers, null, JsonConvert.SerializeObject(req));

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return "OK";
                }
                else
                {
                    return "ALERT";
                }

            }
            catch (Exception e)
            {
                // This also covers exceptions thrown inside URLTraking, such as a carrier name
                // with no row.
                return "ALERT";
            }
        }

        /// <summary>
        /// Replaces "#tracking" in the carrier's stored template: "...?n=#tracking" with "ABC123"
        /// gives "...?n=ABC123". A null carrier is queried as an empty name. This method has no
        /// catch, so a missing row throws from Rows[0] to the caller.
        /// </summary>
        public string URLTraking(string tracking_number, string carrier)
        {
            clsConexion conc = new clsConexion();

            DataTable dtURLTracking = conc.TraeDataTable("SELECT tracking_url FROM carrier WHERE carrier_name = @carrier", new MySqlParameter[] { new MySqlParameter("@carrier", carrier ?? string.Empty) }, CommandType.Text);
            string url = dtURLTracking.Rows[0]["tracking_url"].ToString();

            return url.Replace("#tracking", tracking_number);
        }


    }
}
