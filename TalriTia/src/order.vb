' Carries one order: its timing, restaurant, client, payment, totals and line items. Each item in
' the item list may in turn hold adicional options. The class holds data only and performs no
' validation or calculation, so the values are exactly as assigned or deserialized.
Imports System.Xml.Serialization
Imports System

<Serializable()>
Public Class order

    Public Property id As Integer

    Public Property api_version As Integer

    Public Property tipo As String

    Public Property persons As Integer

    Public Property source As String

    Public Property payment As String

    Public Property accepted_at As String

    ''' <summary>
    ''' Both timestamps are plain strings; nothing here parses them or checks their format or time
    ''' zone.
    ''' </summary>
    Public Property fulfill_at As String


    Public Property for_later As Boolean

    Public Property instructions As String

    Public Property restaurant_id As Integer
    Public Property restaurant_name As String

    Public Property restaurant_phone As String

    Public Property restaurant_country As String

    Public Property restaurant_state As String

    Public Property restaurant_city As String

    Public Property restaurant_zipcode As String

    Public Property restaurant_street As String

    ''' <summary>
    ''' Restaurant coordinates are strings, as are the client's latitude and longitude.
    ''' </summary>
    Public Property restaurant_latitude As String

    Public Property restaurant_longitude As String

    Public Property restaurant_timezone As String

    Public Property restaurant_key As String

    Public Property restaurant_token As String

    Public Property currency As String

    Public Property client_id As Integer

    Public Property client_first_name As String

    Public Property client_last_name As String

    Public Property client_email As String

    Public Property client_phone As String

    Public Property client_address As String

    ''' <summary>
    ''' Typed as Object, so any shape can be stored here and callers must check the runtime type
    ''' before use.
    ''' </summary>
    Public Property client_address_parts As Object

    Public Property pin_skipped As Boolean

    Public Property latitude As String

    Public Property longitude As String

    ''' <summary>
    ''' Order totals and tax_value are Decimal, whereas item totals remain strings.
    ''' </summary>
    Public Property total_price As Decimal

    Public Property sub_total_price As Decimal

    Public Property tax_type As String

    Public Property tax_value As Decimal

    Public Property tax_name As String

    Public Property coupons As List(Of Integer)

    ''' <summary>
    ''' The property shares its name with its element type, item.
    ''' </summary>
    Public Property item As List(Of item)

    Public Property reference As String

End Class
