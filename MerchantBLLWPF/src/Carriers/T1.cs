using System.Collections.Generic;

// Rastreo de T1Envios (T1Envios.StatusT1): la lista de eventos de la guia; el ultimo da el estado.
namespace MerchantBLLWPF.Services.T1
{
    public class ResponseTI
    {
        public bool success { get; set; }
        public string guia { get; set; }
        public List<Detail> details { get; set; }
    }

    public class Detail
    {
        public string familia_generica { get; set; }
        public string fecha { get; set; }
    }
}
