' Holds one goods line as plain string properties, so each value stays text with no parsing or
' validation.
Namespace MerchantUltimate.Models.TresGuerras.Shipments
Public Class DetalleCCP

    ''' <summary>
    ''' Quantity arrives as text, so convert it before any arithmetic.
    ''' </summary>
    Public Property cantidad As String
    Public Property equivalencia As String
    Public Property descripcion As String
    Public Property sat_claseBulto As String
    Public Property sat_producto As String
    Public Property sat_material_peligroso As String
    Public Property sat_embalaje As String
End Class
End Namespace
