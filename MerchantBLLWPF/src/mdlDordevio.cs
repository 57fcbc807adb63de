/*
 * Posts fulfillments with tracking data to a Shopify store. token loads the store access token
 * into the Token field. GetOrdersFul calls token and fetches the fulfillment orders for an order
 * id. URLcarrier builds a tracking link from a carrier name, and PostFull sends one fulfillment
 * request per line item. PostFull reads Token but never loads it, so token or GetOrdersFul must
 * run first on the same instance.
 */
using MerchantBLLWPF.Services;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    public class mdlDordevio
    {
        string Token;
        /// <summary>
        /// Returns null on any exception, such as no matching configuration row. In that case Token
        /// keeps its previous value.
        /// </summary>
        public string token()
        {
            clsConexion ocon = new clsConexion();
            try
            {
                DataTable minfo_api = ocon.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`='ACCESS_TOKEN_SHOPIFY_AK'", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                DataRow mrow_0 = minfo_api.Rows[0];
                Token = mrow_0["value"].ToString();

                return Token;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Builds the URL as endpoint + "orders/" + id + "/fulfillment_orders.json", so the
        /// configured endpoint must end with a slash. The response body is parsed whatever the
        /// status code, and null is returned only when an exception occurs.
        /// </summary>
        public GetOrdersFul GetOrdersFul(string id)
        {
            clsConexion ocon = new clsConexion();
            // Called outside the try, but token catches its own exceptions, so a failure here only
            // leaves Token unset.
            token();
            try
            {
                DataTable minfo_api = ocon.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`= 'ENDPOINT_SHOPIFY_AK';", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                DataRow mrow_0 = minfo_api.Rows[0];
                string url_api = mrow_0["value"].ToString();

                var client = new RestClient(url_api + "orders/" + id + "/fulfillment_orders.json");
                RestRequest request = new RestRequest("", Method.GET, DataFormat.Json);
                request.AddHeader("X-Shopify-Access-Token", Token);

                IRestResponse response = client.Execute(request);

                return JsonConvert.DeserializeObject<GetOrdersFul>(response.Content);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Matches the carrier exactly and case-sensitively. An unknown or null carrier falls to
        /// default and yields an empty string. The IENVIOS link does not include the tracking
        /// number, while 99MIN and 99MINUTOS map to the same link.
        /// </summary>
        public string URLcarrier(string carrier, string tracking_number)
        {
            try
            {

                string urlTracking = string.Empty;
                switch (carrier)
                {
                    case "IENVIOS": urlTracking = "https://ienvios.mx/rastrea.html"; break;
                    case "REDPACK": urlTracking = "https://www.redpack.com.mx/es/rastreo/?guias=" + tracking_number; break;
                    case "FEDEX": urlTracking = "https://www.fedex.com/fedextrack/?trknbr=" + tracking_number; break;
                    case "99MIN": urlTracking = "https://tracking.99minutos.com/search/" + tracking_number; break;
                    case "PAQUETEXPRESS": urlTracking = "https://www.paquetexpress.com.mx/rastreo/" + tracking_number; break;
                    case "99MINUTOS": urlTracking = "https://tracking.99minutos.com/search/" + tracking_number; break;
                    case "CODIGO ENVIO": urlTracking = "https://codigoenvio.moova.io/external?id=" + tracking_number; break;
                    default: urlTracking = ""; break;
                }
                return urlTracking;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Sends a separate fulfillment POST for each line item of each fulfillment order in get,
        /// with the same qty, tracking and url for every item.
        /// </summary>
        public bool PostFull(GetOrdersFul get, string tracking, string qty, string url)
        {
            clsConexion ocon = new clsConexion();
            // A null get or fulfillment_orders throws here, outside the try, so the exception
            // reaches the caller instead of producing false.
            int Count = get.fulfillment_orders.Count;
            bool posted = false;
            try
            {
                for (int i = 0; i < Count; i++)
                {
                    int Count2 = get.fulfillment_orders[i].line_items.Count;
                    // For example, two fulfillment orders with 3 and 1 line items produce 4 POSTs.
                    for (int ii = 0; Count2 > ii; ii++)
                    {
                        long id = get.fulfillment_orders[i].line_items[ii].id;
                        long fulfillment_order_id = get.fulfillment_orders[i].line_items[ii].fulfillment_order_id;

                        // The body is built by concatenating strings. qty is inserted without
                        // quotes, so it must be numeric text. tracking and url are inserted inside
                        // quotes without escaping, so they must not contain double quotes or
                        // backslashes. notify_customer is sent as the string "true".
                        string body = "{\n"
                            + "\"fulfillment\":{" + "\n"
                            + " \"line_items_by_fulfillment_order\":[\n"
                            + "{\n" +
                            "\"fulfillment_order_id\":" + fulfillment_order_id + ",\n" +
                            "\"fulfillment_order_line_items\":[\n" +
                            "{" + "\n" +
                            "\"id\":" + id + ",\n" +
                            "\"quantity\":" + qty + "\n" +
                            "}\n" +
                            "]\n" +
                            "}\n" +
                            "]," +
                            "\"tracking_info\":{\n" +
                            "\"company\":\"Other\",\n" +
                            "\"number\":\"" + tracking + "\",\n" +
                            "\"url\":\"" + url + "\"\n" +
                            "},\n" +
                            "\"notify_customer\":\"true\"\n" +
                            "}\n}";



                        // The endpoint row is read again for every line item, and its value must
                        // end with a slash before "fulfillments.json" is appended.
                        DataTable minfo_api = ocon.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`= 'ENDPOINT_SHOPIFY_AK';", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                        DataRow mrow_0 = minfo_api.Rows[0];
                        string url_api = mrow_0["value"].ToString();
                        string url_ = url_api + "fulfillments.json";

                        RestClient client = new RestClient(url_);
                        RestRequest request = new RestRequest("", Method.POST, DataFormat.Json);
                        request.AddHeader("X-Shopify-Access-Token", Token);
                        request.AddJsonBody(body);
                        IRestResponse response = client.Execute(request);
                        // Comparing the status name with "Created" accepts only HTTP 201; even
                        // another 2xx status counts as failure.
                        if (response.StatusCode.ToString() == "Created")
                        {
                            // Continues with the remaining line items.
                            posted = true;
                        }
                        else
                        {
                            // The first failed item returns at once, and requests already sent for
                            // earlier items are not undone.
                            return false;
                        }
                    }
                }
                // True only when at least one item was posted and none failed. With no line items
                // it stays false.
                return posted;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
