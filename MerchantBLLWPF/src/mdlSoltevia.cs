/*
 * Reads a Shopify order's fulfillment orders and posts fulfillments with tracking details, using
 * the HZ access token and endpoint stored in m_configuration. GetOrdersFul loads the token into
 * the private Token field and fetches the order's fulfillment orders. PostFull sends that cached
 * Token without reloading it, so token or GetOrdersFul must run on the same instance beforehand;
 * otherwise the header is added with a null value. URLcarrier is independent and only maps a
 * carrier code plus tracking number to a tracking page link.
 */
using System;
using RestSharp;
using Newtonsoft.Json;
using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Newtonsoft.Json.Linq;

namespace MerchantBLLWPF.Modelos
{
    public class mdlSoltevia
    {
        /// <summary>
        /// Written only by token and read by both requests; it keeps its previous value when token
        /// fails.
        /// </summary>
        private string Token;
        /// <summary>
        /// Caches and returns the value column of the first HZ access-token row. An empty result
        /// throws on Rows[0], and that or any other exception returns null without clearing Token.
        /// </summary>
        public string token()
        {
            clsConexion instancia = new clsConexion();

            try
            {
                var dtResultados = instancia.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`='ACCESS_TOKEN_SHOPIFY_HZ'", new MySqlParameter[0], System.Data.CommandType.Text);
                System.Data.DataRow dr = dtResultados.Rows[0];
                Token = dr["value"].ToString();
                return Token;
            }
            catch (Exception)
            {

                return null;
            }
        }

        //Obtencion de todo fulfillment_orders
        public Modelos.GetOrdersFul GetOrdersFul(string id)
        {
            clsConexion instancia = new clsConexion();
            // Called for its side effect on Token; the returned string is discarded.
            token();
            try
            {
                var dtResultados = instancia.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`= 'ENDPOINT_SHOPIFY_HZ';", new MySqlParameter[0], System.Data.CommandType.Text);
                System.Data.DataRow dr = dtResultados.Rows[0];
                string url = dr["value"].ToString();

                // The base URL is concatenated directly, so it needs a trailing slash. With id 42
                // the request goes to the base plus orders/42/fulfillment_orders.json.
                var client = new RestClient(url + "orders/" + id + "/fulfillment_orders.json");
                var request = new RestRequest("", Method.GET, DataFormat.Json);
                request.AddHeader("X-Shopify-Access-Token", Token);
                IRestResponse response = client.Execute(request);

                // The HTTP status is not checked, and whatever body came back is parsed.
                // Exceptions from the lookup, request or parse all become null.
                return JsonConvert.DeserializeObject<Modelos.GetOrdersFul>(response.Content);
            }
            catch (Exception)
            {
                return null;
            }
        }

        //Obtencion de URLs de las paqueterias
        public string URLcarrier(string carrier, string tracking_number)
        {
            try
            {
                string URL = string.Empty;
                // A null or unlisted code reaches default and yields an empty string. 99MIN and
                // 99MINUTOS map to the same link, and IENVIOS returns a fixed page without the
                // tracking number.
                switch (carrier)
                {
                    case "REDPACK":
                        URL = "https://www.redpack.com.mx/es/rastreo/?guias=" + tracking_number;
                        break;
                    case "IENVIOS":
                        URL = "https://ienvios.mx/rastrea.html";
                        break;
                    case "FEDEX":
                        URL = "https://www.fedex.com/fedextrack/?trknbr=" + tracking_number;
                        break;
                    case "99MIN":
                        URL = "https://tracking.99minutos.com/search/" + tracking_number;
                        break;
                    case "PAQUETEXPRESS":
                        URL = "https://www.paquetexpress.com.mx/rastreo/" + tracking_number;
                        break;
                    case "99MINUTOS":
                        URL = "https://tracking.99minutos.com/search/" + tracking_number;
                        break;
                    case "CODIGO ENVIO":
                        URL = "https://codigoenvio.moova.io/external?id=" + tracking_number;
                        break;
                    default:
                        URL = "";
                        break;
                }
                return URL;
            }
            catch (Exception)
            {
                return null;
            }
        }

        //Envio de fulfillmentss
        public bool PostFull(Modelos.GetOrdersFul get, string tracking, string qty, string url)
        {
            clsConexion instancia = new clsConexion();
            // Evaluated outside the try, so a null get or fulfillment_orders throws to the caller
            // rather than producing false.
            int TotalFulfillmentOrders = get.fulfillment_orders.Count;
            try
            {
                bool posted = false;
                for (int i = 0; i < TotalFulfillmentOrders; i++)
                {
                    int Total = get.fulfillment_orders[i].line_items.Count;
                    // Every line item gets its own POST carrying the same qty, tracking and url.
                    // Two fulfillment orders with two items each make four requests.
                    for (int j = 0; Total > j; j++)
                    {
                        long LineItemId = get.fulfillment_orders[i].line_items[j].id;
                        long fulfillment_order_id = get.fulfillment_orders[i].line_items[j].fulfillment_order_id;

                        // The body is assembled as text. qty goes in without quotes and must be
                        // numeric text, while tracking and url are placed inside quotes as given.
                        // Fulfillment order 7, line item 3 and qty 2 give one entry with
                        // fulfillment_order_id 7, id 3 and quantity 2.
                        string json = "{\n\"fulfillment\":{\n \"line_items_by_fulfillment_order\":[\n{\n" +
                            "\"fulfillment_order_id\":" + fulfillment_order_id + ",\n" +
                            "\"fulfillment_order_line_items\":[\n{\n\"id\":" + LineItemId + ",\n" +
                            "\"quantity\":" + qty + "\n}\n]\n}\n],\"tracking_info\":" +
                            "{\n" +
                            "\"company\":\"Other\",\n" +
                            "\"number\":\"" + tracking + "\",\n" +
                            "\"url\":\"" + url + "\"\n" +
                            "},\n\"notify_customer\":\"true\"\n}\n}";

                        // The HZ endpoint is fetched again for each line item.
                        var dtResultados = instancia.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`= 'ENDPOINT_SHOPIFY_HZ';", new MySqlParameter[0], System.Data.CommandType.Text);
                        System.Data.DataRow dr = dtResultados.Rows[0];
                        string host = dr["value"].ToString();

                        string api = host + "fulfillments.json";

                        var client = new RestClient(api);
                        var request = new RestRequest("", Method.POST, DataFormat.Json);
                        request.AddHeader("X-Shopify-Access-Token", Token);
                        request.AddJsonBody(json);
                        IRestResponse response = client.Execute(request);

                        // The enum name of StatusCode is compared, so only HTTP 201 succeeds. Any
                        // other status stops the loop and returns false, leaving earlier line
                        // items already fulfilled.
                        if (response.StatusCode.ToString() == "Created")
                        {
                            posted = true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                }

                // False when there are no fulfillment orders or no line items.
                return posted;
            }
            catch (Exception)
            {
                // An exception partway through returns false even though earlier requests were
                // already sent.
                return false;
            }
        }
    }
}
