using MySqlConnector;
using System.Collections.Generic;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Credenciales y URLs de una paqueteria (titulo → valor), las mismas que lee el programa con
    /// GeneralCarrier.GetCredentialsDic: CALL SP_Creator_GetCarrierCredentials(carrier_name).
    /// </summary>
    internal static class clsCredencialesCarrier
    {
        public static Dictionary<string, string> Trae(string carrier_name)
        {
            clsConexion instancia = new clsConexion();
            DataTable dt = instancia.TraeDataTable("CALL SP_Creator_GetCarrierCredentials(@carrier_name)",
                new MySqlParameter[] { new MySqlParameter("@carrier_name", carrier_name) }, CommandType.Text);
            var credenciales = new Dictionary<string, string>();
            foreach (DataRow dr in dt.Rows)
                credenciales[dr["title"].ToString()] = dr["value"].ToString();
            return credenciales;
        }
    }
}
