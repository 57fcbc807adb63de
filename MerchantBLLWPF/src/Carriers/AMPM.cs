using System.Collections.Generic;

// Rastreo de AMPM por guia (AMPM.StatusAMPM en el programa): la peticion es una lista de guias con
// la cuenta, la respuesta una lista con los movimientos de cada guia, el ultimo al final.
namespace MerchantBLLWPF.Modelos.requestAMPM
{
    public class requestAMPM
    {
        public string Guia { get; set; }
        public Referencia Referencia { get; set; }
    }

    public class Referencia
    {
        public int Cuenta { get; set; }
        public string Referencia1 { get; set; }
        public string Referenicia2 { get; set; }
    }
}

namespace MerchantBLLWPF.Modelos.responseAMPM
{
    public class responseAMPM
    {
        public string guia { get; set; }
        public string ultimoMovimiento { get; set; }
        public string fUltimoMovimiento { get; set; }
        public List<Movimiento> movimientos { get; set; }
    }

    public class Movimiento
    {
        public string movimiento { get; set; }
        public string fecha { get; set; }
    }
}
