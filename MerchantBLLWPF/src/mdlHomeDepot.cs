/*
 * Confirms a shipment of one purchase-order line by posting JSON to a configured remote endpoint.
 * Login reads the stored authorization value from m_configuration and keeps it in Token with a
 * bearer prefix. ConfirmHD calls Login first, then reads the first order-item row for the
 * reference and the endpoint URL from configuration. It posts a body built from RequestConfirm_HD,
 * Shipment and LineItem_. The result is the string OK only when the response status description is
 * Created, and null for any other status or any exception.
 */
using MerchantBLLWPF.Services.HD;
using MySqlConnector;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Data;
using System.Net.Http;

namespace MerchantBLLWPF.Modelos
{
    public class mdlHomeDepot
    {

        /// <summary>
        /// Holds the Authorization header value set by Login. It is null after a failed lookup, and
        /// ConfirmHD sends whatever it holds.
        /// </summary>
        public string Token { get; set; }
        /// <summary>
        /// Prefixes the first row's value with bearer and a space, so a stored value abc gives the
        /// header bearer abc. Any exception, such as an empty result raising on Rows[0], sets Token
        /// to null. The field is returned either way.
        /// </summary>
        public string Login()
        {
            try
            {
                clsConexion instancia = new clsConexion();
                var dtResultados = instancia.TraeDataTable("SELECT `value` FROM m_configuration WHERE name = 'AUTHORIZATION_HOME_DEPOT';", new MySqlParameter[0], System.Data.CommandType.Text);
                System.Data.DataRow dr = dtResultados.Rows[0];
                string Auth = dr["value"].ToString();
                Token = "bearer " + Auth ;
            }
            catch (Exception)
            {
                Token = null;
            }

            return Token;
        }

        public string ConfirmHD(int qty, string carrier, string Tracking, string reference)
        {
            clsConexion instancia = new clsConexion();

            // Runs before the try, so Token is reloaded on every confirmation. Its return value,
            // including null, is not checked here.
            Login();

            try
            {
                // Only for this carrier code, the tracking number is cut to its first 8
                // characters. A tracking value shorter than 8 makes Substring throw, which the
                // catch turns into null.
                if(carrier == "CODIGO ENVIO")
                {
                    Tracking = Tracking.Substring(0, 8);
                }
                // Only the first row for the poNumber is used, so an order with several item rows
                // confirms only that row's dscoItemId, lineNumber and sku. No matching row throws
                // on Rows[0] and ends in null.
                var dtResultados = instancia.TraeDataTable("SELECT * FROM m_homedepot_orderitem WHERE poNumber=@poNumber", new MySqlParameter[] { new MySqlParameter("@poNumber", reference) }, System.Data.CommandType.Text);
                System.Data.DataRow dr = dtResultados.Rows[0];
                string dscoItemId = dr["dscoItemId"].ToString();
                // int.Parse throws on a non-numeric lineNumber, which also lands in the catch.
                int lineNumber = int.Parse(dr["lineNumber"].ToString());
                string sku = dr["sku"].ToString();
                // The current UTC time to whole seconds, with a literal T and Z, becomes the
                // shipDate of the single shipment.
                string time = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ");

                var dtResultados2 = instancia.TraeDataTable("SELECT `value` FROM m_configuration WHERE name = 'ENDPOINT_HOME_DEPOT_CONFIRM';", new MySqlParameter[0], System.Data.CommandType.Text);
                System.Data.DataRow dr2 = dtResultados2.Rows[0];
                string url = dr2["value"].ToString();

                var headers = new Dictionary<string, string>
                {
                    { "Authorization", Token },
                };

                // Holds one shipment with one line item. The carrier string fills both shipCarrier
                // and shippingServiceLevelCode, and qty is sent unchanged.
                var body = new RequestConfirm_HD
                {
                    poNumber = reference,
                    shipments = new List<Shipment>
                    {
                        new Shipment
                        {
                            lineItems = new List<LineItem_>
                            {
                                new LineItem_
                                {
                                    quantity = qty,
                                    dscoItemId = dscoItemId,
                                    lineNumber = lineNumber,
                                    sku = sku
                                }
                            },
                            trackingNumber = Tracking,
                            shipCarrier = carrier,
                            shippingServiceLevelCode = carrier,
                            shipDate = time
                        }
                    }
                };

                // Only the Authorization header built above is sent, with the body serialized by
                // JSON.NET.
                IRestResponse response = UtilsHelper.ApiManager(url, Method.POST, headers, null, JsonConvert.SerializeObject(body));

                // Success is judged by the status description text, not the numeric code. Only a
                // response described exactly as Created returns OK.
                if (response.StatusDescription == "Created")
                {
                    return "OK";
                }
                else
                {
                    return null;
                }
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
