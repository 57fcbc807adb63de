using System.Collections.Generic;

// Rastreo de FedEx (ModelFedex.REST_FEDEX): la peticion que se manda y la respuesta que se lee
// (output.completeTrackResults[0].trackResults[0].scanEvents, el primero es el mas reciente).
namespace MerchantBLLWPF.Services
{
    public class RequestFedex
    {
        public bool includeDetailedScans { get; set; }
        public List<TrackingInfo> trackingInfo { get; set; }
    }

    public class TrackingInfo
    {
        public TrackingNumberInfo_ trackingNumberInfo { get; set; }
    }

    public class TrackingNumberInfo_
    {
        public string trackingNumber { get; set; }
    }
}

namespace Actualizador_Fedex.Services
{
    public class responseFDX
    {
        public string transactionId { get; set; }
        public Output output { get; set; }
    }

    public class Output
    {
        public List<CompleteTrackResult> completeTrackResults { get; set; }
    }

    public class CompleteTrackResult
    {
        public string trackingNumber { get; set; }
        public List<TrackResult> trackResults { get; set; }
    }

    public class TrackResult
    {
        public List<ScanEvent> scanEvents { get; set; }
    }

    public class ScanEvent
    {
        public string date { get; set; }
        public string eventType { get; set; }
        public string eventDescription { get; set; }
    }
}

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Solo el tipo del campo ShippmentReturnList.modelofedex, que nada asigna ni lee.
    /// </summary>
    public class clsFedex
    {
    }
}
