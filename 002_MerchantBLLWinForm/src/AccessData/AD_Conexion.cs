using System.Configuration;

namespace MerchantBLLWinForm.AccessData
{
    /// <summary>
    /// Cadena de conexión de las clases AD_: la misma entrada db_conn del App.config que usan
    /// clsConexion y ModelMain.
    /// </summary>
    public class AD_Conexion
    {
        public string conexion = ConfigurationManager.ConnectionStrings["db_conn"].ConnectionString;
    }
}
