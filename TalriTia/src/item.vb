' Describes one line of an order, with its price, quantity, tax and discount fields and its chosen
' options. XmlRoot names the element "item" when an instance is the XML root.
Imports System.Xml.Serialization
Imports System

<Serializable()>
<XmlRoot("item")>
Public Class item

    Public Property id As Integer

    Public Property name As String

    Public Property instructions As String

    ''' <summary>
    ''' type_id and parent_id are nullable, so an item can carry neither value.
    ''' </summary>
    Public Property type_id As Integer?

    Public Property type As String

    Public Property parent_id As Integer?


    ''' <summary>
    ''' The total, tax and discount fields are kept as text and are not parsed here, while price is
    ''' Decimal.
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

    Public Property options As List(Of adicional)

    Public Property coupon As String


End Class
