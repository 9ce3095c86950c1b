' Saves orders as files and reads them back from a folder named by the current month and year
' under C:\DorleRel\Pedidos. One save method serializes a GenericPedido to JSON and the other
' writes raw XML text; both do the file work on a thread-pool task and report failures through a
' lazily created Log. The read method looks up the JSON by order ID in the current month's folder.
' So a read finds the file only if it runs in the same month and year as the save, because each
' path is built from Now when the call runs.
Imports System.IO
Imports Newtonsoft.Json

Public Class Json

    Private ReadOnly Log As New Lazy(Of Log)

    Public Function GetPedidoJson_Local(ByVal ID As String) As GenericPedido


        ' The month is not zero-padded, so month 3 gives a folder named 3_ followed by the year,
        ' and the file is named after the ID.
        Dim Dir As String = $"C:\DorleRel\Pedidos\{Now.Month}_{Now.Year}/{ID}.json"

        If File.Exists(Dir) Then

            Dim leitor = New StreamReader(Dir)
            Dim Jsonstr As String = leitor.ReadToEnd
            leitor.Close()
            ' An empty or whitespace-only file returns Nothing without deserializing, while
            ' malformed JSON makes JsonConvert throw, and nothing here catches it.
            If (Not String.IsNullOrWhiteSpace(Jsonstr)) Then
                Dim Result = JsonConvert.DeserializeObject(Of GenericPedido)(Jsonstr)
                If (Not IsNothing(Result)) Then
                    Return Result
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Async Sub cannot be awaited, so the caller continues before the file is written.
    ''' </summary>
    Public Async Sub SalvarXmlPedido(ByVal pedido_xml As String, ByVal IDPedido As Long)



        Try

            ' Awaiting the task rethrows any exception from the lambda inside this Try, where it
            ' gets logged.
            Await Task.Run(Sub()

                               Dim Dir As String = $"C:\DorleRel\Pedidos\{Now.Month}_{Now.Year}"

                               If Not Directory.Exists(Dir) Then

                                   Directory.CreateDirectory(Dir)

                               End If

                               Dir = $"{Dir}/{IDPedido}.xml"

                               Dim Arquivo As StreamWriter
                               ' CreateText overwrites any existing file for the same order ID.
                               Arquivo = File.CreateText(Dir)
                               Arquivo.WriteLine(pedido_xml)
                               Arquivo.Flush()
                               Arquivo.Close()

                           End Sub)


        Catch eno As NotSupportedException
            ' ExibeErro shows a message box and appends the error to the log file.
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, eno)
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

    Public Async Sub SalvarJsonPedido(ByVal pedido As GenericPedido)

        Try

            Await Task.Run(Sub()

                               Dim Dir As String = $"C:\DorleRel\Pedidos\{Now.Month}_{Now.Year}"
                               ' The order is serialized inside the task, so its state is read
                               ' when the task runs, not when the method is called.
                               Dim JsonstrPedido = JsonConvert.SerializeObject(pedido)
                               If Not Directory.Exists(Dir) Then
                                   Directory.CreateDirectory(Dir)
                               End If

                               ' The file is named after pedido.id, which is the ID that
                               ' GetPedidoJson_Local uses to find it.
                               Dir = $"{Dir}/{pedido.id}.json"

                               Dim Arquivo As StreamWriter
                               Arquivo = File.CreateText(Dir)
                               Arquivo.WriteLine(JsonstrPedido)
                               Arquivo.Flush()
                               Arquivo.Close()

                           End Sub)


        Catch eno As NotSupportedException
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, eno)
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        End Try

    End Sub

End Class
