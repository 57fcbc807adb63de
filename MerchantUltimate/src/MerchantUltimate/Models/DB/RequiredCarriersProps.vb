Namespace MerchantUltimate.Models.DB
    ''' <summary>
    ''' Holds one order row's shipping and product data as strings, plus typed fields (Guides,
    ''' AmountQuote, FinalCarrier, FinalCarrierId, Token, ServiceType, ServiceId, LabelType,
    ''' UpdateHeader, QuoteByZip, QuoteBlock) that neither constructor sets, so they keep their type
    ''' defaults until other code assigns them.
    ''' </summary>
    Public Class RequiredCarriersProps
        ''' <summary>
        ''' Weight and the three sizes are strings, so any arithmetic needs parsing by the caller,
        ''' and a null column arrives as an empty string rather than zero.
        ''' </summary>
        Public Property weight As String

        Public Property shipping_recipient As String

        Public Property shipping_phone As String

        Public Property shipping_address1 As String

        Public Property shipping_address2 As String

        Public Property shipping_neighborhood As String

        Public Property shipping_city As String

        Public Property shipping_zipcode As String

        ''' <summary>
        ''' Neither constructor reads multiguia_quantity, multipack_current_item or tracking_number
        ''' from the table, so they are Nothing after both.
        ''' </summary>
        Public Property multiguia_quantity As String

        Public Property height As String

        Public Property length As String

        Public Property width As String

        Public Property sale_order_id As String

        Public Property reference_order_number As String

        Public Property shipping_state As String

        Public Property category_id As String

        Public Property product_name As String

        Public Property quantity As String

        Public Property customer_id As String

        Public Property seller_sku As String

        Public Property comments As String

        Public Property product_id As String

        ''' <summary>
        ''' Each entry carries its own SKU and sizes as strings; the list starts empty after the
        ''' DataTable constructor and nothing shown here adds to it.
        ''' </summary>
        Public Property multipack_items As List(Of Product)

        Public Property multipack_current_item As String

        Public Property tracking_number As String

        ''' <summary>
        ''' Guides and AmountQuote default to 0 and are never read from the table.
        ''' </summary>
        Public Property Guides As Double

        Public Property AmountQuote As Double

        Public Property FinalCarrier As String

        Public Property FinalCarrierId As String

        Public Property Token As String

        Public Property ServiceType As String

        Public Property ServiceId As String

        ''' <summary>
        ''' The Int32 and Boolean fields default to 0 and False; only SaleOrderTypeId is filled by
        ''' the DataTable constructor.
        ''' </summary>
        Public Property LabelType As Int32

        Public Property UpdateHeader As Int32

        Public Property QuoteByZip As Boolean

        Public Property QuoteBlock As Boolean

        Public Property SaleOrderTypeId As Int32

        ''' <summary>
        ''' Every property keeps its default here, multipack_items included as Nothing, so code
        ''' using this constructor must create the list before adding items.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Reads only the first row. An empty table throws on Rows(0), and a Nothing table leaves
        ''' every property at its default, multipack_items included.
        ''' </summary>
        Public Sub New(dt As DataTable)
            ' Returning early also skips the SaleOrderTypeId parse, so that field stays 0.
            If dt Is Nothing Then
                Return
            End If

            ' Null columns become empty strings through ToString, so these text fields are never
            ' Nothing once this constructor finishes.
            sale_order_id = dt.Rows(0).Item("sale_order_id").ToString.Trim()
            ' Each lookup is by column name, so the query must return every column named here; a
            ' missing one makes Item throw an ArgumentException and construction fails.
            reference_order_number = dt.Rows(0).Item("reference_order_number").ToString.Trim()
            product_id = dt.Rows(0).Item("product_id").ToString.Trim()
            category_id = dt.Rows(0).Item("category_id").ToString.Trim()
            seller_sku = dt.Rows(0).Item("seller_sku").ToString.Trim()
            product_name = dt.Rows(0).Item("product_name").ToString.Trim()
            shipping_recipient = dt.Rows(0).Item("shipping_recipient").ToString.Trim()
            shipping_state = dt.Rows(0).Item("shipping_state").ToString.Trim()
            shipping_neighborhood = dt.Rows(0).Item("shipping_neighborhood").ToString.Trim()
            ' Trim runs before the line breaks are removed, so inner breaks join text without a
            ' space: "Av 1" & vbCrLf & "Apt 2" becomes "Av 1Apt 2".
            shipping_address1 = dt.Rows(0).Item("shipping_address1").ToString.Trim().Replace(vbCr, "").Replace(vbLf, "")
            shipping_address2 = dt.Rows(0).Item("shipping_address2").ToString.Trim().Replace(vbCr, "").Replace(vbLf, "")
            shipping_city = dt.Rows(0).Item("shipping_city").ToString.Trim()
            shipping_phone = dt.Rows(0).Item("shipping_phone").ToString.Trim()
            customer_id = dt.Rows(0).Item("customer_id").ToString.Trim()
            quantity = dt.Rows(0).Item("quantity").ToString.Trim()
            ' No numeric conversion happens, so if the column holds text, a zipcode such as
            ' "01234" keeps its leading zero.
            shipping_zipcode = dt.Rows(0).Item("shipping_zipcode").ToString.Trim()
            ' Sizes stay as text exactly as stored; nothing here checks that they are numeric.
            weight = dt.Rows(0).Item("weight").ToString.Trim()
            height = dt.Rows(0).Item("height").ToString.Trim()
            width = dt.Rows(0).Item("width").ToString.Trim()
            length = dt.Rows(0).Item("length").ToString.Trim()
            ' Comments gets the same line-break removal as the address lines, while the other text
            ' fields, such as shipping_recipient, keep any inner breaks.
            comments = dt.Rows(0).Item("comments").ToString.Trim().Replace(vbCr, "").Replace(vbLf, "")
            ' Unlike the fields above, a null or non-numeric sale_order_type_id throws here
            ' instead of becoming an empty value.
            SaleOrderTypeId = Integer.Parse(CStr(dt.Rows(0).Item("sale_order_type_id")))
            ' Only this constructor creates the list; the parameterless constructor leaves it
            ' Nothing.
            multipack_items = New List(Of Product)
        End Sub
    End Class

    ''' <summary>
    ''' Has no constructor that reads a table, so its values come only from the code that fills
    ''' multipack_items.
    ''' </summary>
    Public Class Product
        Public Property seller_sku As String
        Public Property weight As String
        Public Property height As String
        Public Property length As String
        Public Property width As String
    End Class

    ''' <summary>
    ''' Holds one warehouse row as strings, filled by the DataTable constructor below or left
    ''' Nothing by the parameterless one.
    ''' </summary>
    Public Class TableWarehouse

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Same first-row and Nothing rules as RequiredCarriersProps, but values are not trimmed,
        ''' so any stored padding is kept.
        ''' </summary>
        Public Sub New(dt As DataTable)

            ' A Nothing table leaves every property Nothing, because none of them is given a
            ' default.
            If dt Is Nothing Then
                Return
            End If

            ' A null column becomes an empty string through ToString, and a missing column makes
            ' Item throw, as in RequiredCarriersProps.
            warehouse_id = dt.Rows(0).Item("warehouse_id").ToString
            warehouse_name = dt.Rows(0).Item("warehouse_name").ToString
            reference = dt.Rows(0).Item("reference").ToString
            address_1 = dt.Rows(0).Item("address_1").ToString
            address_2 = dt.Rows(0).Item("address_2").ToString
            ' If the column is Boolean, ToString yields "True" or "False", so checks on active
            ' must compare against that text.
            active = dt.Rows(0).Item("active").ToString
            warehouse_type_id = dt.Rows(0).Item("warehouse_type_id").ToString
            company = dt.Rows(0).Item("company").ToString
            contact_name = dt.Rows(0).Item("contact_name").ToString
            contact_phone = dt.Rows(0).Item("contact_phone").ToString
            contact_email = dt.Rows(0).Item("contact_email").ToString
            country = dt.Rows(0).Item("country").ToString
            city = dt.Rows(0).Item("city").ToString
            state = dt.Rows(0).Item("state").ToString
            zipcode = dt.Rows(0).Item("zipcode").ToString
            comments_reference = dt.Rows(0).Item("comments_reference").ToString
            ' statecode is read independently of state, and nothing here checks that the two
            ' agree.
            statecode = dt.Rows(0).Item("statecode").ToString

        End Sub

        ''' <summary>
        ''' These properties sit after the constructor, which is fine in VB because member order
        ''' inside a class does not matter.
        ''' </summary>
        Public Property warehouse_id As String

        Public Property warehouse_name As String

        Public Property reference As String

        Public Property address_1 As String

        Public Property address_2 As String

        Public Property active As String

        Public Property warehouse_type_id As String

        Public Property company As String

        Public Property contact_name As String

        Public Property contact_phone As String

        Public Property contact_email As String

        Public Property country As String

        Public Property city As String

        Public Property state As String

        Public Property zipcode As String

        Public Property comments_reference As String

        Public Property statecode As String

    End Class
End Namespace
