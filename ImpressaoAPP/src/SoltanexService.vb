' Reads and acknowledges orders over HTTP for one of two services picked at construction.
' GetSoltanexPedido fetches a restaurant's orders as JSON, and SetSoltanexPedido sends a PUT with
' no body for one order id; both log failures instead of throwing.
Imports System.IO
Imports System.Net
Imports System.Reflection

Public Class SoltanexService

    Private ReadOnly UrlBase As String
    ''' <summary>
    ''' Lazy, so the logger is created only when the first error is logged.
    ''' </summary>
    Private ReadOnly log As New Lazy(Of Log)

    Public Enum Tipo
        club = 0
        soltanex = 1
    End Enum

    Public Sub New(T As Tipo)
        If T = Tipo.soltanex Then
            UrlBase = "http://api.soltanex.app/app/pedido/"
        Else
            UrlBase = "http://api.cardapio.club/app/pedido/"
        End If
    End Sub

    Public Function GetSoltanexPedido(idRestaurante As String, pedidoPendente As Boolean) As List(Of SoltanexPedido)
        Try
            ' The last segment is 1 for pending orders and 4 otherwise, e.g. restaurant 12 pending
            ' gives the base followed by 12/1.
            Dim request As System.Net.WebRequest = WebRequest.Create(String.Format("{0}{1}/{2}", UrlBase, idRestaurante, If(pedidoPendente, 1, 4)))
            request.Method = "GET"
            Using response As WebResponse = request.GetResponse()
                If response Is Nothing Then
                    Return Nothing
                Else
                    Dim sr As New StreamReader(response.GetResponseStream)
                    Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of SoltanexPedido))(Trim(sr.ReadToEnd))
                End If
            End Using
        Catch ex As Exception
            ' Any failure, including a body that is not a JSON list of orders, is logged and
            ' yields Nothing, so callers must handle Nothing.
            log.Value.ExibeErro(MethodBase.GetCurrentMethod().Name & " ", ex, False)
            Return Nothing
        End Try
    End Function

    Public Sub SetSoltanexPedido(idPedido As Object)
        Try
            Dim request As System.Net.WebRequest = WebRequest.Create(String.Format("{0}{1}", UrlBase, idPedido))
            request.Method = "PUT"

            Using response As WebResponse = request.GetResponse()
                If response Is Nothing Then
                    Return
                Else
                    Dim sr As New StreamReader(response.GetResponseStream)
                    ' The response body is read and discarded.
                    sr.ReadToEnd()
                End If
            End Using
        Catch ex As Exception
            log.Value.ExibeErro(MethodBase.GetCurrentMethod().Name & " ", ex, False)
        End Try

    End Sub
End Class
