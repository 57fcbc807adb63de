' Label request that names a rate by Integer id, along with a label format string.
Namespace MerchantUltimate.Models.SrEnvios.Label
Public Class RequestLabel
    Property rate_id As Integer
    Property label_format As String
End Class
End Namespace
