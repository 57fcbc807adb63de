// Cotizacion por codigo postal de SrEnvios / Skydropx (ModelSrEnvios.QuoteByZip): la peticion con
// los dos codigos postales y el paquete, y cada tarifa de la respuesta.
namespace MerchantBLLWPF.Modelos.SrEnvios
{
    public class AtributosRequestQuoteByZipSkyDropx
    {
        public string zip_from { get; set; }
        public string zip_to { get; set; }
        public Parcel parcel { get; set; }
    }

    public class Parcel
    {
        public double weight { get; set; }
        public double height { get; set; }
        public double width { get; set; }
        public double length { get; set; }
    }
}

namespace MerchantBLLWPF.Modelos.SrEnvios.Quote
{
    public class ResponseQuoteByZip
    {
        public string provider { get; set; }
        public string service_level_name { get; set; }
        public string service_level_code { get; set; }
        public int days { get; set; }
        public string total_pricing { get; set; }
        public string currency_local { get; set; }
    }
}
