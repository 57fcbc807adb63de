' Plain data shapes for a shipping-rate quote request: an origin and a destination, each given as
' address, number and zip code, plus one Package. The file holds no logic.
Namespace MerchantUltimate.Models.EnvioClick.Quotes
Public Class RequestRates


    Public Property origin_address As String


    Public Property origin_number As String


    Public Property origin_zip_code As String


    Public Property destination_address As String


    Public Property destination_number As String


    Public Property destination_zip_code As String


    Public Property package As Package


End Class


''' <summary>
''' Describes the parcel by its description, declared content value, weight and three dimensions.
''' The Package in the Quotes.Response namespace shares this name but has no description or
''' contentValue, so code importing both namespaces must qualify the name.
''' </summary>
Public Class Package


    Public Property description As String


    Public Property contentValue As Double


    Public Property weight As Double


    Public Property length As Double


    Public Property height As Double


    Public Property width As Double


End Class
End Namespace
