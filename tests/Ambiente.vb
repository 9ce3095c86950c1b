Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

' One test at a time: the programs keep their settings and order list in shared state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests run in: a data folder per program where c: links to C:, the order server of
''' stubs/ on a free port with the example orders, and waits for windows, message boxes and the
''' receipts that the PDF printer writes.
''' </summary>
Public Module Ambiente
    Public Const Token As String = "segredo"
    Public ReadOnly Raiz As String = Path.Combine(Path.GetTempPath(), "appOnline-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Servidor As String = Path.Combine(Raiz, "servidor")
    Public ReadOnly PastaPdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
    Private Porta As Integer

    ''' <summary>
    ''' Makes the program's data folder the current one, with the settings every test shares.
    ''' </summary>
    Public Sub Entrar(programa As String)
        If Porta = 0 Then IniciarServidor()
        Dim pasta = Path.Combine(Raiz, programa)
        Directory.CreateDirectory(pasta)
        Directory.SetCurrentDirectory(pasta)
        Directory.CreateDirectory("C:")
        If Not Directory.Exists("c:") Then Process.Start("ln", "-s C: c:").WaitForExit()
        Dim config As New ImpressaoAPP.AppOnlineBLL
        config.ConfigurarAPP("Token", Token)
        config.ConfigurarAPP("URL_API", $"http://127.0.0.1:{Porta}/pos/order/pop")
        config.ConfigurarAPP("Impressora", "PDF")
        config.ConfigurarAPP("Impressora2", "PDF")
        config.ConfigurarAPP("IdRestaurante", "12")
    End Sub

    Private Sub IniciarServidor()
        Dim livre As New TcpListener(IPAddress.Loopback, 0)
        livre.Start()
        Porta = CType(livre.LocalEndpoint, IPEndPoint).Port
        livre.Stop()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Servidor.exe")
        Dim servidorPedidos = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" {Porta} ""{Servidor}"" {Token}") With {.UseShellExecute = False})
        ' xunit runs the tests in an AppDomain of their own, which is unloaded when the run ends.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Process.GetProcessById(servidorPedidos.Id).Kill()
        ' The Soltanex addresses reach the server through the proxy, as in the start command.
        Environment.SetEnvironmentVariable("http_proxy", $"http://127.0.0.1:{Porta}")
        Bombear(Function()
                    Try
                        Using New TcpClient("127.0.0.1", Porta)
                        End Using
                        Return True
                    Catch
                        Return False
                    End Try
                End Function, 20)
    End Sub

    ''' <summary>
    ''' An example order with another id, as the file that the platform, the Soltanex API or the
    ''' program's own month folder holds; semCampo leaves that XML element out.
    ''' </summary>
    Public Sub Exemplo(nome As String, id As Integer, destino As String, Optional semCampo As String = Nothing)
        Dim origem = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "exemplos", nome)
        Dim texto = File.ReadAllText(origem).Replace(Path.GetFileNameWithoutExtension(nome), id.ToString())
        If semCampo IsNot Nothing Then texto = Text.RegularExpressions.Regex.Replace(texto, $"<{semCampo}>.*</{semCampo}>", "")
        Directory.CreateDirectory(destino)
        File.WriteAllText(Path.Combine(destino, id & Path.GetExtension(nome)), texto)
    End Sub

    Public Function PastaDoMes() As String
        Return $"C:\DorleRel\Pedidos\{Now.Month}_{Now.Year}"
    End Function

    ''' <summary>
    ''' Runs the window loop until the condition holds, or fails after the given seconds.
    ''' </summary>
    Public Sub Bombear(condicao As Func(Of Boolean), Optional segundos As Integer = 60)
        Dim limite = Now.AddSeconds(segundos)
        Do Until condicao()
            If Now > limite Then
                ' A message box left open would hold the run: it is closed before the test fails.
                For Each caixa In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    caixa.BeginInvoke(New MethodInvoker(Sub() caixa.DialogResult = DialogResult.OK))
                Next
                Assert.Fail("tempo esgotado")
            End If
            Application.DoEvents()
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' Acts, on its own thread, on the first window of the given type once it shows, as a person
    ''' at the screen would; the returned task ends after that.
    ''' </summary>
    Public Function Quando(tipo As String, acao As Action(Of Form)) As Task
        Return Task.Run(Sub()
                            Dim limite = Now.AddSeconds(60)
                            Do While Now < limite
                                Dim janela = Abertas(tipo).FirstOrDefault()
                                If janela IsNot Nothing Then
                                    Thread.Sleep(300)
                                    janela.BeginInvoke(New MethodInvoker(Sub() acao(janela)))
                                    Return
                                End If
                                Thread.Sleep(100)
                            Loop
                        End Sub)
    End Function

    ''' <summary>
    ''' The visible windows of the given type; none while another thread changes the list.
    ''' </summary>
    Private Function Abertas(tipo As String) As Form()
        Try
            Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = tipo AndAlso f.Visible).ToArray()
        Catch
            Return {}
        End Try
    End Function

    Public Function Responder(resposta As DialogResult) As Task
        Return Quando("MessageBoxForm", Sub(f) f.DialogResult = resposta)
    End Function

    ''' <summary>
    ''' Answers OK to every message box that shows in the given seconds; the task gives how many
    ''' there were.
    ''' </summary>
    Public Function Caixas(segundos As Integer) As Task(Of Integer)
        Return Task.Run(Function()
                            Dim vistas As New HashSet(Of Form)
                            Dim limite = Now.AddSeconds(segundos)
                            Do While Now < limite
                                For Each caixa In Abertas("MessageBoxForm")
                                    If vistas.Add(caixa) Then
                                        Thread.Sleep(300)
                                        caixa.BeginInvoke(New MethodInvoker(Sub() caixa.DialogResult = DialogResult.OK))
                                    End If
                                Next
                                Thread.Sleep(100)
                            Loop
                            Return vistas.Count
                        End Function)
    End Function

    Public Function Pdfs() As String()
        Return If(Directory.Exists(PastaPdf), Directory.GetFiles(PastaPdf, "*.pdf"), {})
    End Function

    ''' <summary>
    ''' The text of the receipts printed since the given list of PDF files, once there are as many
    ''' as expected.
    ''' </summary>
    Public Function Impressos(antes As String(), quantos As Integer) As List(Of String)
        Dim novos As String() = {}
        Bombear(Function()
                    novos = Pdfs().Except(antes).ToArray()
                    Return novos.Length >= quantos
                End Function)
        Return novos.Select(AddressOf LerPdf).ToList()
    End Function

    Private Function LerPdf(arquivo As String) As String
        Dim texto = ""
        Bombear(Function()
                    Dim leitor = Process.Start(New ProcessStartInfo("pdftotext", $"-layout ""{arquivo}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    texto = leitor.StandardOutput.ReadToEnd()
                    leitor.WaitForExit()
                    Return leitor.ExitCode = 0 AndAlso texto.Trim() <> ""
                End Function, 20)
        Return texto
    End Function

    ''' <summary>
    ''' Opens a program's main window for the checks, then stops it with Parar and waits for the
    ''' polling to end, so that no window of one test polls in the next.
    ''' </summary>
    Public Sub NaJanela(janela As Form, verificar As Action)
        janela.Show()
        Try
            verificar()
        Finally
            CType(janela.Controls.Find("btnParar", True).Single(), Button).PerformClick()
            Dim servico = CType(janela.GetType().GetProperty("BackgroundWorker", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(janela), ComponentModel.BackgroundWorker)
            Bombear(Function() Not servico.IsBusy, 20)
            janela.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Clicks a cell of a list row, as the mouse does.
    ''' </summary>
    Public Sub Clicar(lista As ListView, linha As ListViewItem, coluna As Integer)
        Dim x = linha.Bounds.Left + 5
        For i = 0 To coluna - 1
            x += lista.Columns(i).Width
        Next
        Dim clique As New MouseEventArgs(MouseButtons.Left, 1, x, linha.Bounds.Top + 3, 0)
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lista, {clique})
    End Sub
End Module
