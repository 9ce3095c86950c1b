' Fetches pending online orders as XML over HTTP, turns them into order objects and keeps a raw
' copy of each. GetPedidoDorleRel drives the flow: ConexaoAPP posts once and returns the trimmed
' body or an empty string. Each order fragment then goes through GetOrderAPP, which deserializes
' the order with GetPedido and appends its items by hand through GetItem and GetAdicional.
' GetPedidoJson_Local runs the same parsing on a saved file. Most failures are logged or swallowed
' and reach the caller as Nothing or an empty string.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.Serialization

Public Class DorleRel
#Region "API"
    ''' <summary>
    ''' Rebuilt by every GetPedidoDorleRel call that gets a non-empty response, so it holds only
    ''' that call's orders.
    ''' </summary>
    Private ListaPedidoAPP As List(Of order)
    ' One serializer for orders without table_number: each one built with overrides is a new
    ' assembly that is never unloaded.
    Private Shared SerializerSemMesa As XmlSerializer
    ReadOnly Token As String
    ''' <summary>
    ''' Created on first use, so the log object exists only once an error is reported.
    ''' </summary>
    ReadOnly Log As New Lazy(Of Log)
    ''' <summary>
    ''' Each constructor sets the process-wide ServicePointManager protocol to TLS 1.2, which
    ''' affects every later HttpWebRequest in the application, not just this class.
    ''' </summary>
    Sub New(Token_Cliente As String)
        Token = Token_Cliente
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub
    ''' <summary>
    ''' Leaves Token as Nothing; GetPedidoJson_Local does not use it.
    ''' </summary>
    Sub New()
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub
    ''' <summary>
    ''' Makes one POST with an empty body and returns the whole trimmed response, or an empty string
    ''' on a short reply or any failure.
    ''' </summary>
    Private Function ConexaoAPP() As String
        Try
            ' A blank AppOnline.URL_API falls back to the built-in endpoint.
            Dim myHttpWebRequest As System.Net.HttpWebRequest = DirectCast(WebRequest.Create(If(String.IsNullOrWhiteSpace(AppOnline.URL_API), "https://pos.globalfoodsoft.com/pos/order/pop", AppOnline.URL_API)), HttpWebRequest)
            myHttpWebRequest.Method = WebRequestMethods.Http.Post
            myHttpWebRequest.ContentLength = 0
            ' Token is sent as-is in the Authorization header, together with API version 2 and an
            ' XML Accept header.
            myHttpWebRequest.Headers.Add("Authorization", Token)
            myHttpWebRequest.Headers.Add("Glf-Api-Version", "2")
            myHttpWebRequest.Accept = "application/xml"
            Dim myWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            If Not IsNothing(myWebResponse) Then
                Dim reader As New StreamReader(myWebResponse.GetResponseStream())
                Dim pedido As String = Trim(reader.ReadToEnd())
                myWebResponse.Close()
                ' Bodies of 90 characters or fewer after trimming count as no order: a
                ' 40-character reply returns an empty string, so GetPedidoDorleRel stops before
                ' any parsing.
                If pedido.Length > 90 Then
                    Return pedido
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch WebException As WebException
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, WebException)
            Return String.Empty
        Catch ex As Exception
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name & " ", ex)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing, never an empty list, when there is no response, nothing was parsed or an
    ''' exception occurred.
    ''' </summary>
    Public Function GetPedidoDorleRel() As List(Of order)
        Dim Pedido_String = ConexaoAPP()
        If String.IsNullOrWhiteSpace(Pedido_String) = False Then
            ListaPedidoAPP = New List(Of order)
            Dim Document As XElement
            Dim CurrentItem As New order
            Try
                ' A body containing <root> is a batch, so each <order> child is parsed and saved
                ' with its own XML; otherwise the whole body is treated as one order.
                If Pedido_String.Contains("<root>") Then
                    Document = XElement.Load(New StringReader(Pedido_String))
                    For Each element In Document.Elements("order")
                        CurrentItem = GetOrderAPP(element.ToString)
                        ' A batch order that fails to parse is skipped, while the other orders
                        ' still load.
                        If IsNothing(CurrentItem) = False Then
                            ListaPedidoAPP.Add(CurrentItem)
                            Dim JsonPedido As New Json
                            ' The raw XML of each order is saved under its id after the order has
                            ' joined the list.
                            JsonPedido.SalvarXmlPedido(element.ToString, CurrentItem?.id)
                        End If
                    Next
                Else
                    CurrentItem = GetOrderAPP(Pedido_String)
                    ListaPedidoAPP.Add(CurrentItem)
                    Dim JsonPedido As New Json
                    ' CurrentItem?.id passes Nothing as the id when parsing returned Nothing.
                    JsonPedido.SalvarXmlPedido(Pedido_String, CurrentItem?.id)
                End If
                If ListaPedidoAPP.Count > 0 Then
                    Return ListaPedidoAPP
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name & " ", ex)
                Return Nothing
            End Try
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Items are appended from each &lt;item&gt; child after deserialization. If GetPedido returns
    ''' Nothing, the Add throws and the catch returns Nothing without logging.
    ''' </summary>
    Private Function GetOrderAPP(StringPedido As String) As order
        Try
            Dim CurrentItem = GetPedido(StringPedido)
            Dim Document = XElement.Load(New StringReader(StringPedido))
            For Each element In Document.Elements("item")
                ' An item that GetItem cannot read is added as Nothing rather than left out.
                CurrentItem.item.Add(GetItem(element.ToString))
            Next
            Return CurrentItem
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The folder is month_year from the current date, with no leading zero on the month, so only
    ''' files in the current month's folder are found; a missing file gives Nothing.
    ''' </summary>
    Public Function GetPedidoJson_Local(ID As Long) As order
        Dim Path As String = "C:\DorleRel\Pedidos\" & Now.Month & "_" & Now.Year & "/" & ID.ToString & ".xml"
        If File.Exists(Path) Then
            Dim Pedido_String = File.ReadAllText(Path)
            If String.IsNullOrWhiteSpace(Pedido_String) = False Then
                Try
                    ' Same parsing as GetOrderAPP; any exception returns Nothing.
                    Dim CurrentItem = GetPedido(Pedido_String)
                    Dim Document = XElement.Load(New StringReader(Pedido_String))
                    For Each element In Document.Elements("item")
                        CurrentItem.item.Add(GetItem(element.ToString))
                    Next
                    Return CurrentItem
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The presence of a &lt;table_number&gt; tag picks the serializer. Without the tag, a
    ''' serializer that ignores the table_number member is used; it is built once and reused through
    ''' SerializerSemMesa.
    ''' </summary>
    Private Function GetPedido(Xml As String) As order
        Try
            Dim Serializer As XmlSerializer
            If Xml.Contains("<table_number>") Then
                Serializer = New XmlSerializer(GetType(order))
            Else
                Dim NewAttr As New XmlAttributes With {
                    .XmlIgnore = True
                }
                Dim attrOverrides As New XmlAttributeOverrides()
                attrOverrides.Add(GetType(order), "table_number", NewAttr)
                ' The If keeps the first serializer, so the override objects are created on every
                ' call but the serializer is built only once.
                SerializerSemMesa = If(SerializerSemMesa, New XmlSerializer(GetType(order), attrOverrides))
                Serializer = SerializerSemMesa
            End If
            ' The Object returned by Deserialize is converted to order implicitly; malformed XML
            ' or a wrong root element makes it throw, and the function returns Nothing without
            ' logging.
            Return Serializer.Deserialize(New StringReader(Xml))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads fields by element name; a missing element makes .Value throw, which is logged and
    ''' yields Nothing for the whole item.
    ''' </summary>
    Private Function GetItem(xml As String) As item
        Try
            Dim Document = XElement.Load(New StringReader(xml))
            Dim ListaItem As New item

            With ListaItem
                .name = Document.Element("name").Value
                ' Decimal points become commas, so "12.50" is stored as "12,50"; total_item_price
                ' and item_discount are converted without the IsNumeric check used for price.
                .total_item_price = Document.Element("total_item_price").Value.Replace(".", ",")
                ' A non-numeric price or quantity becomes 0 instead of failing the item.
                .price = If(IsNumeric(Document.Element("price").Value), Document.Element("price").Value.Replace(".", ","), 0)
                .quantity = If(IsNumeric(Document.Element("quantity").Value), Document.Element("quantity").Value, 0)
                .instructions = Document.Element("instructions").Value
                .type = Document.Element("type").Value
                .tax_rate = Document.Element("tax_rate").Value
                .tax_value = Document.Element("tax_value").Value
                .cart_discount_rate = Document.Element("cart_discount_rate").Value
                .cart_discount = Document.Element("cart_discount").Value
                .tax_type = Document.Element("tax_type").Value
                .item_discount = Document.Element("item_discount").Value.Replace(".", ",")
            End With
            ' options is always a fresh list, empty when the item has no <option> children.
            ListaItem.options = New List(Of adicional)
            For Each [option] In Document.Elements("option")
                ListaItem.options.Add(GetAdicional([option].ToString))
            Next
            Return ListaItem
        Catch ex As Exception
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name & " ", ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Follows the same pattern as GetItem for one option: a missing name, price or quantity
    ''' element is logged and gives Nothing, which GetItem still adds to options.
    ''' </summary>
    Private Function GetAdicional(xml As String) As adicional
        Try
            Dim Document = XElement.Load(New StringReader(xml))
            Dim NovoAdicional As New adicional With {
                .name = Document.Element("name").Value,
                .price = If(IsNumeric(Document.Element("price").Value), Document.Element("price").Value.Replace(".", ","), 0),
                .quantity = If(IsNumeric(Document.Element("quantity").Value), Document.Element("quantity").Value, 0)
            }
            Return NovoAdicional
        Catch ex As Exception
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name & " ", ex)
            Return Nothing
        End Try
    End Function
#End Region
End Class
