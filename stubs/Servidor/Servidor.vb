' Stand-in for the two order servers the programs poll, on 127.0.0.1:
'   the DorleRel order platform: POST .../pos/order/pop with the Authorization token;
'   the Soltanex / cardapio.club API: GET {base}{restaurant}/{status} and PUT {base}{id}, reached
'   through http_proxy, so request lines may carry the whole address.
' It serves the orders dropped in its folder:
'   plataforma/*.xml             one platform order a file; a pop hands out all waiting orders once
'                                (one as it is, several inside <root>) and moves them to entregues/
'   soltanex/<restaurant>/*.json one order a file, listed under its "status"; a PUT sets that status
'                                to "impresso" in the file
' Usage: mono Servidor.exe <port> <folder> <token>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Newtonsoft.Json.Linq

Module Servidor

    Private Pasta As String
    Private Token As String

    Sub Main(args As String())
        Pasta = args(1)
        Token = args(2)
        Dim ouvinte As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        ouvinte.Start()
        Console.WriteLine("Servindo " & Pasta & " em 127.0.0.1:" & args(0))
        Do
            Using cliente = ouvinte.AcceptTcpClient()
                Try
                    Atender(cliente.GetStream())
                Catch ex As Exception
                    Console.WriteLine(ex.ToString())
                End Try
            End Using
        Loop
    End Sub

    Private Sub Atender(fluxo As NetworkStream)
        ' None of the programs sends a body, so only the request line and the headers are read.
        Dim leitor As New StreamReader(fluxo, Encoding.ASCII)
        Dim pedido = leitor.ReadLine().Split(" "c)
        Dim cabecalhos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim linha = leitor.ReadLine()
        Do While Not String.IsNullOrEmpty(linha)
            Dim i = linha.IndexOf(":"c)
            cabecalhos(linha.Substring(0, i)) = linha.Substring(i + 1).Trim()
            linha = leitor.ReadLine()
        Loop

        Dim metodo = pedido(0)
        Dim caminho = If(pedido(1).StartsWith("http"), New Uri(pedido(1)).AbsolutePath, pedido(1))
        Dim partes = caminho.Trim("/"c).Split("/"c)
        Console.WriteLine(metodo & " " & pedido(1))

        Dim estado = 200
        Dim corpo = ""
        If metodo = "POST" AndAlso caminho.EndsWith("/pos/order/pop") Then
            If cabecalhos.ContainsKey("Authorization") AndAlso cabecalhos("Authorization") = Token Then corpo = Pop() Else estado = 401
        ElseIf metodo = "GET" AndAlso partes.Length >= 2 Then
            corpo = Listar(partes(partes.Length - 2), partes(partes.Length - 1))
        ElseIf metodo = "PUT" AndAlso Marcar(partes.Last()) Then
            corpo = "{}"
        Else
            estado = 404
        End If

        Dim bytes = Encoding.UTF8.GetBytes(corpo)
        Dim cabecalho = "HTTP/1.1 " & estado & " " & CType(estado, HttpStatusCode).ToString() & vbCrLf &
            "Content-Type: " & If(corpo.StartsWith("<"), "application/xml", "application/json") & "; charset=utf-8" & vbCrLf &
            "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        Dim saida = Encoding.ASCII.GetBytes(cabecalho).Concat(bytes).ToArray()
        fluxo.Write(saida, 0, saida.Length)
    End Sub

    Private Function Pop() As String
        Dim plataforma = Path.Combine(Pasta, "plataforma")
        Dim entregues = Path.Combine(plataforma, "entregues")
        Directory.CreateDirectory(entregues)
        Dim arquivos = Directory.GetFiles(plataforma, "*.xml").OrderBy(Function(a) a).ToList()
        Dim pedidos As New List(Of String)
        For Each arquivo In arquivos
            pedidos.Add(XElement.Load(arquivo).ToString())
            File.Move(arquivo, Path.Combine(entregues, Path.GetFileName(arquivo)))
        Next
        If pedidos.Count = 1 Then Return pedidos(0)
        If pedidos.Count > 1 Then Return "<root>" & String.Join("", pedidos) & "</root>"
        Return ""
    End Function

    Private Function Listar(restaurante As String, status As String) As String
        Dim lista As New JArray
        Dim pastaRestaurante = Path.Combine(Pasta, "soltanex", restaurante)
        If Directory.Exists(pastaRestaurante) Then
            For Each arquivo In Directory.GetFiles(pastaRestaurante, "*.json").OrderBy(Function(a) a)
                Dim pedido = JObject.Parse(File.ReadAllText(arquivo))
                If CStr(pedido("status")) = status Then lista.Add(pedido)
            Next
        End If
        Return lista.ToString()
    End Function

    Private Function Marcar(id As String) As Boolean
        Dim soltanex = Path.Combine(Pasta, "soltanex")
        If Not Directory.Exists(soltanex) Then Return False
        For Each arquivo In Directory.GetFiles(soltanex, id & ".json", SearchOption.AllDirectories)
            Dim pedido = JObject.Parse(File.ReadAllText(arquivo))
            pedido("status") = "impresso"
            File.WriteAllText(arquivo, pedido.ToString())
            Return True
        Next
        Return False
    End Function

End Module
