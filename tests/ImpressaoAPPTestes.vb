Imports ImpressaoAPP

Public Class ImpressaoAPPTestes

    ''' <summary>
    ''' xunit makes a new instance for each test, so every test starts in the ImpressaoAPP data
    ''' folder with the shared settings, and the order server is started only once.
    ''' </summary>
    Public Sub New()
        Entrar("ImpressaoAPP")
    End Sub

    <Fact>
    Public Sub JanelaListaOsPedidosSalvosHojeComTotaisELimparEsvazia()
        ' Exemplo swaps the template's own number for the new id, so 1101 and 2101 are saved in
        ' the month folder as an XML order and a JSON order.
        Exemplo("1001.xml", 1101, PastaDoMes())
        Exemplo("2001.json", 2101, PastaDoMes())
        ' A file that holds no order is passed over, with no message.
        File.WriteAllText(Path.Combine(PastaDoMes(), "1102.xml"), "<order>")
        ' Caixas answers OK to every box shown in the next 10 seconds, and reading Result at the
        ' first check blocks until that time is over.
        Dim mensagens = Caixas(10)
        Dim janela As New Form_ServicoAppOnline
        NaJanela(janela, Sub()
            ' Bombear pumps the window loop so the list can fill, and it fails after 60 seconds
            ' with fewer than two rows.
            Bombear(Function() janela.ObjectListPedido.Items.Count >= 2)
            Assert.Equal(0, mensagens.Result)
            Dim ids = janela.ObjectListPedido.Items.Cast(Of ListViewItem).Select(Function(l) l.SubItems(1).Text).ToList()
            ' Every test here shares one data folder, so the month folder may hold other tests'
            ' orders. Only these two ids are compared, and 2101 is expected to come before 1101.
            Assert.Equal({"2101", "1101"}, ids.Where(Function(i) i = "2101" OrElse i = "1101"))
            Dim linha = janela.ObjectListPedido.Items.Cast(Of ListViewItem).First(Function(l) l.SubItems(1).Text = "2101")
            ' These are columns 2, 4, 5, 6 and 7 of the JSON order's row, from the button text
            ' through to the two amounts.
            Assert.Equal({"Imprimir", "Entrega", "Cartao", "R$ 6,00", "R$ 72,00"}, {2, 4, 5, 6, 7}.Select(Function(c) linha.SubItems(c).Text))
            Assert.NotEqual("R$ 0,00", janela.lbltotal.Text)

            janela.btnLimpar.PerformClick()

            Assert.Equal(0, janela.ObjectListPedido.Items.Count)
            Assert.Equal("R$ 0,00", janela.lbltotal.Text)
            Assert.Equal("R$ 0,00", janela.lblcartao.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub PedidoDaPlataformaAceitoSaiNasDuasImpressorasESalvo()
        ' The stub server gives this file out on the next pop and then moves it to entregues, so
        ' it is handed out only once.
        Exemplo("1001.xml", 1201, Path.Combine(Servidor, "plataforma"))
        Dim antes = Pdfs()
        ' The answer is set up before services() runs because Quando waits on its own thread for
        ' the order window to show, then clicks Aceitar through BeginInvoke.
        Dim aceitar = Quando("Form_GenericPedidoIntegracao", Sub(f) CType(f, Form_GenericPedidoIntegracao).btnAceitar.PerformClick())

        Call New Integracao().services()

        Assert.True(aceitar.Wait(5000))
        ' Two receipts are expected because Entrar sets both Impressora and Impressora2 to the PDF
        ' printer.
        Dim recibos = Impressos(antes, 2)
        For Each recibo In recibos
            Assert.Contains("PEDIDO: 1201", recibo)
            Assert.Contains("Maria Souza", recibo)
            Assert.Contains("Rua das Flores, 123 - Centro", recibo)
            Assert.Contains("catupiry", recibo)
            Assert.Contains("Bem assada", recibo)
            Assert.Contains("+R$ 7,50", recibo)
            Assert.Contains("R$ 62,50", recibo)
        Next
        Bombear(Function() File.Exists(Path.Combine(PastaDoMes(), "1201.xml")))

        ' With no phone the client is left out: one message, and the receipt still prints.
        Exemplo("1001.xml", 1202, Path.Combine(Servidor, "plataforma"), "client_phone")
        antes = Pdfs()
        aceitar = Quando("Form_GenericPedidoIntegracao", Sub(f) CType(f, Form_GenericPedidoIntegracao).btnAceitar.PerformClick())
        ' The 20-second count starts only after Aceitar has been clicked, so it counts the boxes
        ' shown from then on; exactly one is expected.
        Dim mensagens = aceitar.ContinueWith(Function(t) Caixas(20)).Unwrap()

        Call New Integracao().services()

        Assert.True(aceitar.Wait(5000))
        Assert.All(Impressos(antes, 2), Sub(recibo) Assert.Contains("PEDIDO: 1202", recibo))
        Assert.Equal(1, mensagens.Result)
    End Sub

    <Fact>
    Public Sub PedidoRecusadoOuFechadoNaoEImpresso()
        Exemplo("1001.xml", 1301, Path.Combine(Servidor, "plataforma"))
        Dim antes = Pdfs()
        ' The question stays open past the 20 seconds of the countdown.
        Dim pedido As Form = Nothing
        Dim recusar = Quando("Form_GenericPedidoIntegracao", Sub(f)
                                                                  pedido = f
                                                                  CType(f, Form_GenericPedidoIntegracao).btnCancelar.PerformClick()
                                                              End Sub)
        Dim aberto = False
        ' After 23 seconds the order window must still be visible, since the countdown does not
        ' close it. The box then open is answered Yes.
        Dim confirmar = Task.Run(Sub()
                                     Threading.Thread.Sleep(23000)
                                     aberto = pedido.Visible
                                     Responder(DialogResult.Yes).Wait()
                                 End Sub)

        Call New Integracao().services()

        Assert.True(recusar.Wait(5000) AndAlso confirmar.Wait(5000))
        Assert.True(aberto)

        ' Closed with the title bar's button instead: the bell stops too.
        Exemplo("1001.xml", 1302, Path.Combine(Servidor, "plataforma"))
        Dim fechar = Quando("Form_GenericPedidoIntegracao", Sub(f)
                                                                pedido = f
                                                                f.Close()
                                                            End Sub)

        Call New Integracao().services()

        Assert.True(fechar.Wait(5000))
        ' The window's private field "thread" is read by reflection, and a Join that succeeds
        ' within 5 seconds shows that thread has ended.
        Dim sino = CType(GetType(Form_GenericPedidoIntegracao).GetField("thread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pedido), Threading.Thread)
        Assert.True(sino.Join(5000))
        Threading.Thread.Sleep(5000)
        ' antes was taken before order 1301, so this checks that neither the refused order nor the
        ' closed one printed a receipt.
        Assert.Empty(Pdfs().Except(antes))
    End Sub

    <Fact>
    Public Sub PedidoSoltanexAceitoESalvoImpressoEMarcadoNoServidor()
        ' The folder name 12 matches the IdRestaurante that Entrar sets, and the server lists
        ' files from it by their status.
        Dim restaurante = Path.Combine(Servidor, "soltanex", "12")
        Exemplo("2001.json", 2201, restaurante)
        Dim antes = Pdfs()
        Dim aceitar = Quando("Form_GenericPedidoIntegracao", Sub(f) CType(f, Form_GenericPedidoIntegracao).btnAceitar.PerformClick())

        Call New Integracao().services()

        Assert.True(aceitar.Wait(5000))
        For Each recibo In Impressos(antes, 2)
            Assert.Contains("PEDIDO: 2201", recibo)
            Assert.Contains("Calabresa / Mussarela", recibo)
            Assert.Contains("Borda de catupiry", recibo)
            Assert.Contains("sem cebola", recibo)
            Assert.Contains("Guaraná 2L", recibo)
            Assert.Contains("CARTAO (Entrega)", recibo)
            Assert.Contains("R$ 72,00", recibo)
        Next
        Bombear(Function() File.Exists(Path.Combine(PastaDoMes(), "2201.json")))
        ' The stub server's PUT rewrites the file's status as "impresso", so this shows the order
        ' was marked on the server.
        Assert.Contains("""impresso""", File.ReadAllText(Path.Combine(restaurante, "2201.json")))
    End Sub

    <Fact>
    Public Sub ImpressaoSimplificadaImprimeOComprovanteDoPedido()
        Exemplo("2001.json", 2301, PastaDoMes())
        Dim antes = Pdfs()
        ' ImpressaoSimples is shared state, so it is reset in Finally to keep later tests printing
        ' full receipts.
        AppOnline.ImpressaoSimples = True
        Try
            Assert.True(New Integracao().ImprimirGeneric(New Json().GetPedidoJson_Local("2301")))
        Finally
            AppOnline.ImpressaoSimples = False
        End Try

        For Each recibo In Impressos(antes, 2)
            Assert.Contains("Pedido 2301", recibo)
            Assert.Contains("Total: R$ 72,00", recibo)
            ' The simplified receipt is expected to have no asterisk anywhere in its text.
            Assert.DoesNotContain("*", recibo)
        Next
    End Sub

    <Fact>
    Public Sub ReimprimeOPedidoSalvoEmJsonOuEmXml()
        Exemplo("2001.json", 2401, PastaDoMes())
        Exemplo("1001.xml", 1401, PastaDoMes())
        Dim janela As New Form_ServicoAppOnline
        NaJanela(janela, Sub()
            Dim lista = janela.ObjectListPedido
            Bombear(Function() lista.Items.Cast(Of ListViewItem).Count(Function(l) l.SubItems(1).Text = "2401" OrElse l.SubItems(1).Text = "1401") = 2)
            Dim linha = Function(id As String) lista.Items.Cast(Of ListViewItem).First(Function(l) l.SubItems(1).Text = id)

            Dim antes = Pdfs()
            ' Column 2 holds the Imprimir button, so this click raises the list's ButtonClick for
            ' that row.
            Clicar(lista, linha("2401"), 2)
            Assert.All(Impressos(antes, 2), Sub(recibo) Assert.Contains("Calabresa / Mussarela", recibo))

            ' Without a restaurant the saved platform order is printed again.
            AppOnline.IdRestaurante = 0
            antes = Pdfs()
            Clicar(lista, linha("1401"), 2)
            Assert.All(Impressos(antes, 2), Sub(recibo) Assert.Contains("PEDIDO: 1401", recibo))
        End Sub)
    End Sub

    <Fact>
    Public Sub TokenErradoMostraOErroEGravaNoLog()
        ' The answer is set up first because the error box shows while GetPedidoDorleRel runs on
        ' this thread.
        Dim aviso = Responder(DialogResult.OK)

        ' "errado" does not match the token the server was started with, so the pop answers 401
        ' and the call gives Nothing.
        Assert.Null(New DorleRel("errado").GetPedidoDorleRel())

        Assert.True(aviso.Wait(5000))
        ' The log is named by day, month and year, and c: resolves through the link to C: that
        ' Entrar makes.
        Dim log = File.ReadAllText($"c:/DorleRel/Log/({Now.Day}-{Now.Month}-{Now.Year}).txt")
        Assert.Contains("(401) Unauthorized", log)
    End Sub

End Class
