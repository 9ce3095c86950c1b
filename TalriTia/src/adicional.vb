' Holds one option attached to an order item, with its group, type, quantity and price;
' item.options holds a list of these.
Imports System.Xml.Serialization
Imports System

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
