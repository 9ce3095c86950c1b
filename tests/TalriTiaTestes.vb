Imports TalriTia

Public Class TalriTiaTestes

    ''' <summary>
    ''' The constructor runs before each test and calls Entrar with "TalriTia".
    ''' </summary>
    Public Sub New()
        Entrar("TalriTia")
    End Sub

    <Fact>
    Public Sub PrimeiraExecucaoPedeOTokenEImprimeOPedidoComOTokenSalvo()
        ' Resetting the token to "token", the value a new configuration defaults to, forces the
        ' first-run prompt.
        Call New AppOnlineBLL().ConfigurarAPP("Token", "token")
        Exemplo("1001.xml", 6101, Path.Combine(Servidor, "plataforma"))
        Dim antes = Pdfs()
        ' The warning, then the settings dialog, where the token is typed and saved.
        Dim pessoa = Task.Run(Sub()
                                  Responder(DialogResult.OK).Wait()
                                  Quando("Form_config", Sub(f)
                                                            CType(f, Form_config).txtToken.Text = Token
                                                            CType(f, Form_config).btnSalvar.PerformClick()
                                                        End Sub).Wait()
                              End Sub)
        ' This task waits for the first task, so the reply after saving comes only after the
        ' settings dialog is done.
        Dim salvo = Task.Run(Sub()
                                 pessoa.Wait()
                                 Responder(DialogResult.OK).Wait()
                             End Sub)

        Dim janela As New Form_ServicoAppOnline
        NaJanela(janela, Sub()
            Assert.True(salvo.Wait(5000))
            ' Bombear runs until the row for order 6101 shows in the second column of the list.
            Bombear(Function() janela.ObjectListPedido.Items.Cast(Of ListViewItem).Any(Function(l) l.SubItems(1).Text = "6101"))

            Dim recibo = Impressos(antes, 1).Single()
            Assert.Contains("PEDIDO: 6101", recibo)
            Assert.Contains("Pizza Margherita", recibo)
            ' The delivery fee item from the sample stays off the receipt, and the order's XML is
            ' kept in the month folder.
            Assert.DoesNotContain("Taxa de entrega", recibo)
            Assert.True(File.Exists(Path.Combine(PastaDoMes(), "6101.xml")))

            ' With no phone the client is left out: one message, and the receipt still prints.
            antes = Pdfs()
            ' The message count is started before the order without a phone arrives.
            Dim mensagens = Caixas(30)
            Exemplo("1001.xml", 6102, Path.Combine(Servidor, "plataforma"), "client_phone")
            Assert.Contains("PEDIDO: 6102", Impressos(antes, 1).Single())
            Assert.Equal(1, mensagens.Result)
        End Sub)
    End Sub

    <Fact>
    Public Sub ListaOsPedidosDoMesReimprimeELimpa()
        ' The sample is placed straight into the month folder, so the window lists it when it
        ' opens.
        Exemplo("1001.xml", 6201, PastaDoMes())
        Dim janela As New Form_ServicoAppOnline
        NaJanela(janela, Sub()
            Dim lista = janela.ObjectListPedido
            Dim linha = lista.Items.Cast(Of ListViewItem).Single(Function(l) l.SubItems(1).Text = "6201")
            Dim antes = Pdfs()

            ' Clicking the row is expected to reprint it, as exactly one new PDF.
            Clicar(lista, linha, 2)

            Assert.Contains("PEDIDO: 6201", Impressos(antes, 1).Single())
            ' Clearing empties the list.
            janela.btnLimpar.PerformClick()
            Assert.Equal(0, lista.Items.Count)
        End Sub)
    End Sub

End Class
