''' <summary>
''' Lo que las pantallas de guias (ShipmentWarranty, ShippmentReturnList, ShippmentQuoteSKU,
''' ShipmentMonitorService) usan de cada paqueteria: la orden y el almacen que envia, las
''' credenciales, la cotizacion, la creacion de la guia y el rastreo.
''' </summary>
Public Interface IGeneralCarrier
    Property ApiCredentials As Dictionary(Of String, String)
    Property Order As MerchantUltimate.Models.DB.RequiredCarriersProps
    Property Sender As MerchantUltimate.Models.DB.TableWarehouse
    Function QuoteList() As List(Of String())
    Function QuoteListAsync() As Task(Of List(Of String()))
    Function CreateLabel() As Boolean
    Function GetTrackingStatus() As Task(Of Object)
End Interface
