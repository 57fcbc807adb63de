using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Una factura (CFDI) para Listo, POST invoicing/generate_xml. Los llamadores la serializan
    /// ellos mismos con JsonConvert, la envuelven en un arreglo "[...]" y cambian "[{}]" por "[]"
    /// (la lista Taxes_2 lleva un solo objeto vacío). Los nombres JSON son los del servicio.
    /// Los montos van como texto, tal como los arman los llamadores.
    /// </summary>
    public class AtributosRequestGenerateXml
    {
        [JsonProperty("series")]
        public string Series { get; set; }

        [JsonProperty("folio")]
        public string Folio { get; set; }

        /// <summary>Fecha de emisión; se envía como "yyyy-MM-ddTHH:mm:ss".</summary>
        [JsonProperty("issued_on")]
        public DateTime IssuedOn { get; set; }

        /// <summary>Código postal del lugar de expedición.</summary>
        [JsonProperty("issued_at")]
        public string IssuedAt { get; set; }

        [JsonProperty("payment_form")]
        public string PaymentForm { get; set; }

        [JsonProperty("payment_method")]
        public string PaymentMethod { get; set; }

        [JsonProperty("comments")]
        public string Comments { get; set; }

        [JsonProperty("currency")]
        public string Currency { get; set; }

        [JsonProperty("exchange_rate")]
        public string ExchangeRate { get; set; }

        [JsonProperty("version")]
        public string Version { get; set; }

        [JsonProperty("reimbursement")]
        public string Reimbursement { get; set; }

        [JsonProperty("issuer")]
        public Issuer Issuer { get; set; }

        [JsonProperty("receiver")]
        public Receiver Receiver { get; set; }

        [JsonProperty("export_type", NullValueHandling = NullValueHandling.Ignore)]
        public string Export_type { get; set; }

        [JsonProperty("items")]
        public List<Items_1> Items_1 { get; set; }

        /// <summary>Impuestos globales (los llamadores mandan uno vacío, que sale como []).</summary>
        [JsonProperty("taxes")]
        public List<Taxes_2> Taxes_2 { get; set; }

        [JsonProperty("related_cfdis_type")]
        public string RelatedCfdisType { get; set; }

        [JsonProperty("related_cfdis")]
        public List<RelatedCfdis> RelatedCfdis { get; set; }

        [JsonProperty("addendas")]
        public Addendas Addendas { get; set; }
    }

    /// <summary>Emisor: Id es el RFC registrado en Listo (ENDPOINT_LISTO_RFC_ID_*).</summary>
    public class Issuer
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("rfc")]
        public string Rfc { get; set; }

        [JsonProperty("rfc_name")]
        public string RfcName { get; set; }

        [JsonProperty("tax_regime")]
        public string TaxRegime { get; set; }
    }

    public class Receiver
    {
        [JsonProperty("rfc")]
        public string Rfc { get; set; }

        [JsonProperty("rfc_name")]
        public string RfcName { get; set; }

        [JsonProperty("intended_use")]
        public string IntendedUse { get; set; }

        [JsonProperty("tax_regime", NullValueHandling = NullValueHandling.Ignore)]
        public string TaxRegime { get; set; }

        [JsonProperty("address", NullValueHandling = NullValueHandling.Ignore)]
        public Address_1 Address { get; set; }
    }

    public class Address_1
    {
        [JsonProperty("postal_code")]
        public string PostalCode { get; set; }
    }

    /// <summary>Un concepto de la factura.</summary>
    public class Items_1
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("description")]
        public string Description { get; set; }

        [JsonProperty("quantity")]
        public string Quantity { get; set; }

        /// <summary>Precio unitario sin IVA.</summary>
        [JsonProperty("unitary_amount")]
        public string UnitaryAmount { get; set; }

        [JsonProperty("product_code")]
        public string ProductCode { get; set; }

        [JsonProperty("units_code")]
        public string UnitsCode { get; set; }

        [JsonProperty("units")]
        public string Units { get; set; }

        [JsonProperty("taxes")]
        public Taxes_1 Taxes_1 { get; set; }

        /// <summary>Objeto de impuesto ("02" sí objeto de impuesto).</summary>
        [JsonProperty("taxation_type", NullValueHandling = NullValueHandling.Ignore)]
        public string Items_taxation_type { get; set; }
    }

    /// <summary>Impuestos de un concepto: los trasladados.</summary>
    public class Taxes_1
    {
        [JsonProperty("pass_through")]
        public List<PassThrough> PassThrough { get; set; }
    }

    /// <summary>Un impuesto trasladado (IVA 16%: Rate "16.00000").</summary>
    public class PassThrough
    {
        [JsonProperty("base")]
        public string Base { get; set; }

        [JsonProperty("amount")]
        public string Amount { get; set; }

        [JsonProperty("rate")]
        public string Rate { get; set; }

        [JsonProperty("tax")]
        public string Tax { get; set; }
    }

    /// <summary>Impuestos globales de la factura; sin campos: los llamadores lo mandan vacío.</summary>
    public class Taxes_2
    {
    }

    public class RelatedCfdis
    {
        [JsonProperty("relationship_type")]
        public string Relationship_type { get; set; }

        [JsonProperty("uuids")]
        public List<string> Uuids { get; set; }
    }

    /// <summary>Addendas de la factura; sin campos: los llamadores la mandan vacía ({}).</summary>
    public class Addendas
    {
    }
}
