/*
 * Confirms a shipment with the Amazon orders API. ShipmentConfirmation reads the
 * shipping_id_number stored for an order reference and refreshes an access token through
 * GetTokenAZ. It then loads the marketplace id and endpoint template through Login and posts a
 * package-detail JSON body. Every setting comes from name/value rows of m_configuration, read
 * through clsConexion. The methods share state only through ID, URL_CUSTOM and Token, so those
 * must be filled before the request is built. Failures come back as null or "ALERT", except in
 * Login, which lets exceptions escape.
 */
using MerchantBLLWPF.Services;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    public class mdlAmazon
    {
        public string ID { get; set; }
        public string URL_CUSTOM { get; set; }
        public string Token { get; set; }
        /// <summary>
        /// Makes no network call and only fills ID and URL_CUSTOM from configuration. It has no try
        /// block, so a missing row makes Rows[0] throw out to the caller.
        /// </summary>
        public void Login()
        {
            clsConexion cone = new clsConexion();
            DataTable minfo_id = cone.TraeDataTable("SELECT `value` FROM m_configuration WHERE name = 'MarketplaceIds_AMZ'", new MySqlConnector.MySqlParameter[0], CommandType.Text);
            DataRow mrow_0 = minfo_id.Rows[0];
            ID = mrow_0["value"].ToString();

            // URL_CUSTOM is used as a template whose literal @orderId is replaced in
            // ShipmentConfirmation. A template without that marker is used unchanged.
            DataTable minfo_api_custom = cone.TraeDataTable("SELECT `value` FROM m_configuration WHERE name = 'ENDPOINT_AMZ_CONFIRM';", new MySqlConnector.MySqlParameter[0], CommandType.Text);
            DataRow mrow_1 = minfo_api_custom.Rows[0];
            URL_CUSTOM = mrow_1["value"].ToString();
        }
        /// <summary>
        /// Exchanges the stored refresh token for an access token through a form-encoded
        /// refresh_token grant. Token is set only after an HTTP 200 response has been parsed. Any
        /// other status, a missing configuration row, or any exception from the request, parsing or
        /// database update returns null.
        /// </summary>
        public ResponseTokenAZ GetTokenAZ()
        {
            string url_api = string.Empty;
            clsConexion ocon = new clsConexion();
            try
            {
                DataTable minfo_api = ocon.TraeDataTable("select `value` from m_configuration where name='ENPOINT-API-TOKEN-AMZ'", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                DataRow mrow_0 = minfo_api.Rows[0];
                url_api = mrow_0["value"].ToString();

                DataTable minfo_client_id = ocon.TraeDataTable("SELECT `value` FROM m_configuration WHERE name= 'client_id_AMZ'", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                DataRow mrow_1 = minfo_client_id.Rows[0];
                string ClientId = mrow_1["value"].ToString();

                DataTable minfo_client_secret = ocon.TraeDataTable("SELECT `value` FROM m_configuration WHERE name= 'client_secret_AMZ'", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                DataRow mrow_2 = minfo_client_secret.Rows[0];
                string ClientSercret = mrow_2["value"].ToString();

                DataTable minfo_refresh_token = ocon.TraeDataTable("SELECT `value` FROM m_configuration WHERE name= 'token_AMZ'", new MySqlConnector.MySqlParameter[0], CommandType.Text);
                DataRow mrow_3 = minfo_refresh_token.Rows[0];
                string RefreshToken = mrow_3["value"].ToString();

                // These four values go in the parameters argument with no raw body, matching the
                // form-encoded Content-Type header below.
                var parameters = new Dictionary<string, string>
                        {
                            { "grant_type", "refresh_token" },
                            { "refresh_token", RefreshToken },
                            { "client_id", ClientId },
                            { "client_secret", ClientSercret}
                        };

                var headers = new Dictionary<string, string>
                    {
                        { "Content-Type", "application/x-www-form-urlencoded" },
                    };

                IRestResponse response = UtilsHelper.ApiManager(url_api, Method.POST, headers, parameters, null);
                if (response.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    ResponseTokenAZ Resultado = JsonConvert.DeserializeObject<ResponseTokenAZ>(response.Content);
                    Token = Resultado.access_token;
                    // The new access token is written to the refresh_token_AMZ row. The refresh
                    // token is read from token_AMZ, which is not changed, so the next call sends
                    // the same token_AMZ value.
                    ocon.EjecutaConsulta("UPDATE m_configuration SET `value` = @response WHERE name = 'refresh_token_AMZ'; ", new MySqlConnector.MySqlParameter[]{
                       new MySqlConnector.MySqlParameter("@response", Resultado.access_token),
                    }, CommandType.Text);
                    return Resultado;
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
        /// <summary>
        /// Returns "OK" only for HTTP 204 No Content. Every other status and every exception
        /// returns "ALERT", including an unknown reference with no sale_order_header row. qty
        /// becomes the quantity of the single item sent.
        /// </summary>
        public string ShipmentConfirmation(string reference, string so, string carrier_name, string tracking_number, int qty)
        {
            clsConexion ocon = new clsConexion();
            try
            {
                DataTable minfo_order_id = ocon.TraeDataTable("SELECT shipping_id_number FROM sale_order_header WHERE reference_order_number=@reference;", new MySqlConnector.MySqlParameter[]{
                       new MySqlConnector.MySqlParameter("@reference", reference),
                    }, CommandType.Text);
                string OrderID = minfo_order_id.Rows[0]["shipping_id_number"].ToString();

                // GetTokenAZ's result is not checked; if it fails, Token keeps its previous value.
                // Login must run before URL_CUSTOM is used. If URL_CUSTOM is null, the Replace
                // call throws and the method returns "ALERT".
                GetTokenAZ();
                Login();

                // The order reference, not the shipping_id_number, goes into the URL. For example,
                // reference "A1" turns ".../@orderId/x" into ".../A1/x".
                string url = URL_CUSTOM.Replace("@orderId", reference);

                var headers = new Dictionary<string, string>
                    {
                        { "Content-Type", "application/json" },
                        { "Accept", "application/json" },
                        { "x-amz-access-token", Token }
                    };
                // Uses UTC time with a literal T and Z and milliseconds, for example
                // "...T14:05:09.123Z".
                string ship_date = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffZ");

                // carrier_name fills both carrierCode and carrierName, and shippingMethod is
                // always "SHIPPING".
                requestConfirmAMZ body = new requestConfirmAMZ
                {
                    marketplaceId = ID,
                    packageDetail = new PackageDetail
                    {
                        packageReferenceId = so,
                        carrierCode = carrier_name,
                        carrierName = carrier_name,
                        shippingMethod = "SHIPPING",
                        trackingNumber = tracking_number,
                        shipDate = ship_date,
                        orderItems = new List<OrderItem_> {
                            new OrderItem_() {
                                // The orderItemId is the shipping_id_number read from
                                // sale_order_header at the start, not the order reference.
                                orderItemId = OrderID,
                                quantity = qty
                            }
                        }
                    }
                };

                IRestResponse response = UtilsHelper.ApiManager(url, Method.POST, headers, null, JsonConvert.SerializeObject(body));
                if (response.StatusCode == System.Net.HttpStatusCode.NoContent)
                {
                    return "OK";
                }
                else
                {
                    return "ALERT";
                }
            }
            catch (Exception)
            {
                return "ALERT";
            }
        }
    }
}
