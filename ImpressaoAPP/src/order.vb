''' <summary>
''' Describes an order, its line items and each item's add-ons as plain data classes that the XML
''' serializer can write and read. An order holds a list of items in its item property, and each
''' item holds its add-ons in options. Properties typed with a question mark are nullable, so a
''' missing value stays Nothing rather than becoming zero or False. Four order properties are marked
''' XmlIgnore and never appear in XML.
''' </summary>
<Serializable()>
<Xml.Serialization.XmlRoot("item")>
Public Class item
    Public Property id As Integer
    Public Property name As String
    Public Property instructions As String
    Public Property type_id As Integer?
    Public Property type As String
    Public Property parent_id As Integer?
    ''' <summary>
    ''' These item totals, taxes and discounts are stored as unparsed text, while price is a
    ''' Decimal, so any arithmetic needs a conversion first.
    ''' </summary>
    Public Property total_item_price As String
    Public Property tax_type As String
    Public Property tax_value As String
    Public Property tax_rate As String
    Public Property price As Decimal
    Public Property quantity As Integer
    Public Property item_discount As String
    Public Property cart_discount As String
    Public Property cart_discount_rate As String
    ''' <summary>
    ''' Each add-on has its own quantity and price, separate from the item's own values.
    ''' </summary>
    Public Property options As List(Of adicional)
    Public Property coupon As String
End Class

<Serializable()>
Public Class adicional
    Public Property id As Integer
    Public Property name As String
    Public Property group_name As String
    Public Property type As String
    Public Property type_id As Integer
    Public Property quantity As Integer
    Public Property price As Decimal
End Class

<Serializable()>
Public Class order
    Public Property id As Integer?
    Public Property api_version As Integer?
    Public Property type As String
    Public Property persons As Integer?
    ''' <summary>
    ''' An XmlIgnore property is skipped both when writing and when reading XML, so after
    ''' deserialization it is always Nothing.
    ''' </summary>
    <Xml.Serialization.XmlIgnoreAttribute>
    Public Property table_number As Integer?
    Public Property source As String
    Public Property payment As String
    Public Property accepted_at As String
    Public Property fulfill_at As String
    Public Property for_later As Boolean?
    Public Property instructions As String
    <Xml.Serialization.XmlIgnoreAttribute>
    Public Property restaurant_id As Integer?
    Public Property restaurant_name As String
    Public Property restaurant_phone As String
    Public Property restaurant_country As String
    Public Property restaurant_state As String
    Public Property restaurant_city As String
    Public Property restaurant_zipcode As String
    Public Property restaurant_street As String
    Public Property restaurant_latitude As String
    Public Property restaurant_longitude As String
    Public Property restaurant_timezone As String
    Public Property restaurant_key As String
    Public Property restaurant_token As String
    Public Property currency As String
    <Xml.Serialization.XmlIgnoreAttribute>
    Public Property client_id As Integer?
    Public Property client_first_name As String
    Public Property client_last_name As String
    Public Property client_email As String
    Public Property client_phone As String
    Public Property client_address As String
    Public Property client_address_parts
    Public Property pin_skipped As Boolean?
    Public Property latitude As String
    Public Property longitude As String
    Public Property total_price As Decimal?
    Public Property sub_total_price As Decimal?
    Public Property tax_type As String
    Public Property tax_value As Decimal?
    Public Property tax_name As String
    Public Property coupons As List(Of Integer)
    ''' <summary>
    ''' Holds the order's line items in list order.
    ''' </summary>
    Public Property item As List(Of item)
    <Xml.Serialization.XmlIgnoreAttribute>
    Public Property reference As String
End Class
