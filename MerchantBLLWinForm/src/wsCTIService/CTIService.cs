/*
 * Plain data classes for the JSON bodies. With no Name or Order on any DataMember, each property
 * name becomes the JSON key as written, and members are written in alphabetical order. Renaming a
 * property therefore changes the key the service receives. OrderRequest and ReceiptRequest both
 * carry their products as ItemsRequest arrays, and a receipt also lists its containers.
 */
using System;
using System.Runtime.Serialization;

// Data contracts of the CTI service (CTIService.svc: Order, Receipt). The program serializes them
// with DataContractJsonSerializer and posts the JSON itself.
namespace MerchantBLLWinForm.wsCTIService
{
    /// <summary>
    /// One product line, a SKU with its quantity, shared by orders and receipts.
    /// </summary>
    [DataContract]
    public class ItemsRequest
    {
        [DataMember] public string SKU { get; set; }
        [DataMember] public int Cantidad { get; set; }
    }

    [DataContract]
    public class OrderRequest
    {
        [DataMember] public string canal_ventas { get; set; }
        [DataMember] public string carrier { get; set; }
        [DataMember] public string cedis { get; set; }
        [DataMember] public string cliente_id { get; set; }
        [DataMember] public string consignatario { get; set; }
        /// <summary>
        /// The dates are strings, so they are sent exactly as the caller formatted them.
        /// </summary>
        [DataMember] public string fecha_carga_full { get; set; }
        [DataMember] public string fecha_entrega_full { get; set; }
        [DataMember] public string fecha_solicitud_full { get; set; }
        /// <summary>
        /// A null array is written as a JSON null, since EmitDefaultValue is not turned off.
        /// </summary>
        [DataMember] public ItemsRequest[] items { get; set; }
        [DataMember] public string num_guia { get; set; }
        [DataMember] public string sale_order_id { get; set; }
    }

    [DataContract]
    public class ContainersReceiptRequest
    {
        [DataMember] public string num_contenedor { get; set; }
        [DataMember] public string num_sello { get; set; }
        [DataMember] public string tipo_contenedor { get; set; }
    }

    [DataContract]
    public class ReceiptRequest
    {
        [DataMember] public string bl { get; set; }
        [DataMember] public string carrier { get; set; }
        [DataMember] public string cliente_id { get; set; }
        [DataMember] public ContainersReceiptRequest[] contenedores { get; set; }
        /// <summary>
        /// The only DateTime member; DataContractJsonSerializer writes it in its
        /// "/Date(milliseconds+offset)/" form, not as ISO text.
        /// </summary>
        [DataMember] public DateTime eta { get; set; }
        [DataMember] public string factura { get; set; }
        [DataMember] public ItemsRequest[] items { get; set; }
        [DataMember] public string master { get; set; }
        [DataMember] public string pedimento { get; set; }
        [DataMember] public string po { get; set; }
        [DataMember] public string purchase_order_id { get; set; }
        [DataMember] public string supplier { get; set; }
        /// <summary>
        /// Totals that are left unset are sent as 0.
        /// </summary>
        [DataMember] public int total_packages { get; set; }
        [DataMember] public int total_pallets { get; set; }
        [DataMember] public int total_units { get; set; }
        [DataMember] public string vehicle_number { get; set; }
    }
}
