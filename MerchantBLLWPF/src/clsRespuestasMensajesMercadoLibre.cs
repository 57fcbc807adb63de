/*
 * Plain data classes for one message record: the message with sender, receiver, text and status,
 * plus a moderation block and a list of linked resources. No property carries a JsonProperty
 * attribute, so JSON binding relies on the property names matching the keys as written.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    public class MessageModeration
    {
        public string status { get; set; }
        /// <summary>
        /// Typed as object, so whatever value the JSON holds here is kept without a fixed shape,
        /// and callers must check its runtime type before use.
        /// </summary>
        public object reason { get; set; }
        public string source { get; set; }
        public DateTime moderation_date { get; set; }
    }

    public class MessageResource
    {
        public string id { get; set; }
        public string name { get; set; }
    }

    public class clsRespuestaMensajeMercadoLibre
    {
        public string id { get; set; }
        public string site_id { get; set; }
        public long client_id { get; set; }
        public RespuestaFrom from { get; set; }
        public RespuestaTo to { get; set; }
        public string status { get; set; }
        public object subject { get; set; }
        public string text { get; set; }
        public MessageDate message_date { get; set; }
        public MessageModeration message_moderation { get; set; }
        public object message_attachments { get; set; }
        public List<MessageResource> message_resources { get; set; }
        public bool conversation_first_message { get; set; }
    }
}
