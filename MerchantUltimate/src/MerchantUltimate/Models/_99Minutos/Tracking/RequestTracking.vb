' Declares a tracking request type that has no properties or behavior.
Namespace MerchantUltimate.Models._99Minutos.Tracking
    Public Class RequestTracking

    End Class

End Namespace
