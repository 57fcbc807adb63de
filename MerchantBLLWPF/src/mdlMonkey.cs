/*
 * Records shipment tracking on the Shopify store configured under the _LM keys in m_configuration.
 * GetOrdersFul first loads the access token into the Token field via token(), then retrieves the
 * order's fulfillment orders. PostFull iterates that result and creates a fulfillment for each
 * line item, using a tracking number and a link that URLcarrier can derive from a carrier code.
 * Because PostFull only reads Token, token() or GetOrdersFul must have run earlier on the same
 * instance.
 */
using MySqlConnector;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    public class mdlMonkey
    {
        /// <summary>
        /// Written only by token(). Both GetOrdersFul and PostFull send it as the
        /// X-Shopify-Access-Token header.
        /// </summary>
        string Token;

        public string token()
        {
            clsConexion con = new clsConexion();
            try
            {
                DataTable dtConfig = con.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`='ACCESS_TOKEN_SHOPIFY_LM'", new MySqlParameter[0], CommandType.Text);
                // Throws when the ACCESS_TOKEN_SHOPIFY_LM row is absent. The catch returns null,
                // and Token keeps its previous value.
                DataRow drConfigRow = dtConfig.Rows[0];
                this.Token = drConfigRow["value"].ToString();

                return this.Token;

            }
            catch (Exception ex)
            {

                return null;
            }
        }


        public GetOrdersFul GetOrdersFul(string id)
        {
            clsConexion con = new clsConexion();
            // Called outside the try with its result ignored, so even a failed lookup lets the
            // request go out with the current Token.
            token();
            try
            {

                DataTable dtConfig = con.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`= 'ENDPOINT_SHOPIFY_LM';", new MySqlParameter[0], CommandType.Text);
                DataRow drConfigRow = dtConfig.Rows[0];
                string url = drConfigRow["value"].ToString();


                // Concatenated without a separator, so the stored endpoint must end where
                // "orders/" belongs. For example, base B and id 99 give B +
                // "orders/99/fulfillment_orders.json".
                var client = new RestClient(url + "orders/" + id + "/fulfillment_orders.json");


                var request = new RestRequest("", Method.GET, DataFormat.Json);
                request.AddHeader("X-Shopify-Access-Token", Token);



                IRestResponse response = client.Execute(request);
                return JsonConvert.DeserializeObject<GetOrdersFul>(response.Content);
            }
            catch (Exception ex)
            {
                return null;
            }
        }



        /// <summary>
        /// Codes match exactly and case-sensitively. "PAQUETEXPRESS" with "888" gives a
        /// Paquetexpress page ending "/rastreo/888", while an unknown code returns "". "IENVIOS"
        /// leaves the number out, and "99MIN" and "99MINUTOS" share a page.
        /// </summary>
        public string URLcarrier(string carrier, string tracking_number)
        {
            try
            {
                string url = string.Empty;

                switch (carrier)
                {
                    case "REDPACK":
                        url = "https://www.redpack.com.mx/es/rastreo/?guias=" + tracking_number + "";
                        break;
                    case "IENVIOS":
                        url = "https://ienvios.mx/rastrea.html";
                        break;
                    case "FEDEX":
                        url = "https://www.fedex.com/fedextrack/?trknbr=" + tracking_number + "";
                        break;
                    case "99MIN":
                        url = "https://tracking.99minutos.com/search/" + tracking_number + "";
                        break;
                    case "PAQUETEXPRESS":
                        url = "https://www.paquetexpress.com.mx/rastreo/" + tracking_number + "";
                        break;
                    case "99MINUTOS":
                        url = "https://tracking.99minutos.com/search/" + tracking_number + "";
                        break;
                    case "CODIGO ENVIO":
                        url = "https://codigoenvio.moova.io/external?id=" + tracking_number + "";
                        break;
                    default:
                        url = "";
                        break;
                }

                return url;
            }
            catch (Exception ex)
            {

                return null;
            }
        }

        /// <summary>
        /// Issues one POST per line item over all fulfillment orders, each with the same qty,
        /// tracking and url. Three fulfillment orders with one line item each mean up to three
        /// posts.
        /// </summary>
        public bool PostFull(GetOrdersFul get, string tracking, string qty, string url)
        {
            clsConexion con = new clsConexion();
            // Accessed before the try, so a null get or a null fulfillment_orders list raises an
            // exception to the caller instead of returning false.
            int count = get.fulfillment_orders.Count;
            bool posted = false;
            try
            {
                //For each to get the array childs


                for (int j = 0; j < count; j++)
                {
                    int countline = get.fulfillment_orders[j].line_items.Count;

                    for (int i = 0; i < countline; i++)
                    {
                        //Data to Post
                        long line_items_id = get.fulfillment_orders[j].line_items[i].id;
                        long fulfillment_order_id = get.fulfillment_orders[j].line_items[i].fulfillment_order_id;


                        // qty is placed unquoted and must be numeric text. tracking and url are
                        // inserted inside quotes exactly as passed, and company is set to "Other".
                        string json = "{\n\"fulfillment\":{\n \"line_items_by_fulfillment_order\":[\n{\n\"fulfillment_order_id\":" + fulfillment_order_id + ",\n\"fulfillment_order_line_items\":[\n{\n\"id\":" + line_items_id + ",\n\"quantity\":" + qty + "\n}\n]\n}\n],\"tracking_info\":{\n\"company\":\"Other\",\n\"number\":\"" + tracking + "\",\n\"url\":\"" + url + "\"\n},\n\"notify_customer\":\"true\"\n}\n}";


                        //Variable SHopify

                        DataTable dtConfig = con.TraeDataTable("SELECT `value` FROM m_configuration WHERE `name`= 'ENDPOINT_SHOPIFY_LM';", new MySqlParameter[0], CommandType.Text);
                        DataRow drConfigRow = dtConfig.Rows[0];
                        string urls = drConfigRow["value"].ToString();

                        string url2 = urls + "fulfillments.json";
                        //Post a Shopify
                        var client = new RestClient(url2);
                        var request = new RestRequest("", Method.POST, DataFormat.Json);
                        request.AddHeader("X-Shopify-Access-Token", Token);
                        request.AddJsonBody(json);

                        IRestResponse response = client.Execute(request);
                        // Success means status 201 Created only; any other code, 200 included,
                        // returns false below.
                        if (response.StatusCode.ToString() == "Created")
                        {
                            // Continues with the remaining line items.
                            posted = true;

                        }
                        else
                        {
                            // Ends the loop at the first failure. Fulfillments created for earlier
                            // line items are left as they are.
                            return false;
                        }
                    }

                }
                // False when there are no fulfillment orders or no line items.
                return posted;
            }
            catch (Exception ex)
            {

                return false;
            }

        }
    }
}
