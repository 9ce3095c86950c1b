Imports ImpressaoAPP

Public Class RegrasTestes

    Public Sub New()
        Entrar("ImpressaoAPP")
    End Sub

    <Fact>
    Public Sub ConverterDivideAPizzaEmSaboresComBordaEObservacao()
        Dim pizza As New GenericItem With {.item_pedido_descricao = "Pizza Grande", .item_pedido_qtd = 1, .item_pedido_valor_unitario = 10,
            .item_pedido_observacoes = "*Sabores*: Calabresa, Mussarela, Atum" & vbCrLf & "*Borda*: Borda recheada, Nada" & vbCrLf & "*Observações:* sem cebola"}
        Dim suco As New GenericItem With {.item_pedido_descricao = "Suco", .item_pedido_qtd = 1, .item_pedido_observacoes = ""}

        Dim itens = New Converter().GetProdutoVendidos(New List(Of GenericItem) From {pizza, suco})

        Dim sabores = itens.Where(Function(i) i.isPizza).ToList()
        Assert.Equal({"Calabresa", " Mussarela", " Atum"}, sabores.Select(Function(i) i.item_pedido_descricao))
        Assert.All(sabores, Sub(s) Assert.Equal(New Decimal(1 / 3), s.item_pedido_qtd))
        ' 10,00 over three flavours: only the first line carries the 0,01 left by rounding.
        Assert.Equal({9.99D, 10D, 10D}, sabores.Select(Function(i) i.item_pedido_valor_unitario))
        Dim borda = itens.Single(Function(i) i.isAdicional)
        Assert.Equal("Borda recheada", borda.item_pedido_descricao)
        Assert.Equal("sem cebola", borda.item_pedido_observacoes)
        Assert.All(sabores.Append(borda), Sub(s) Assert.Equal(1, s.codigo_ref))
        Assert.False(itens.Last().isPizza)
        Assert.Equal("Suco", itens.Last().item_pedido_descricao)
    End Sub

    <Fact>
    Public Sub ConverterNaoConverteItemSemObservacao()
        Assert.Null(New Converter().GetProdutoVendidos(New List(Of GenericItem) From {New GenericItem With {.item_pedido_descricao = "Suco"}}))
    End Sub

    <Fact>
    Public Sub ConfiguracaoNovaTemOsPadroesESalvarTrocaValoresInvalidos()
        Dim pasta = Directory.GetCurrentDirectory()
        Entrar("configuracao")
        Try
            File.Delete("c:/DorleRel/apponline.config")
            Dim padrao = New AppOnlineBLL().GetConfigApp()
            Assert.Equal("token", padrao.Token)
            Assert.Equal(1, padrao.Vias)
            Assert.Equal(10, padrao.TamanhoFonte)
            Assert.Equal(75, padrao.TamanhoBobina)
            Assert.Equal("", padrao.URL_API)
            Assert.Equal(0, padrao.IdRestaurante)
            Assert.False(padrao.ImprimirPedidoPendente)

            Using tela As New Form_config
                tela.Show()
                Assert.Contains("PDF", tela.ComboImpressoras.Items.Cast(Of String))
                tela.ComboImpressoras.Text = "PDF"
                tela.txtVias.Text = "duas"
                tela.txtTamanhoFonte.Text = ""
                tela.txtIDApp.Text = "x"
                tela.txtURL_Pedido.Text = "http://127.0.0.1:1/pos/order/pop"
                tela.bobina57.Checked = True
                Dim aviso = Responder(DialogResult.OK)
                tela.btnSalvar.PerformClick()
                Assert.True(aviso.Wait(5000))
            End Using

            Dim salvo = New AppOnlineBLL().GetConfigApp()
            Assert.Equal("PDF", salvo.Impressora)
            Assert.Equal(0, salvo.Vias)
            Assert.Equal(10, salvo.TamanhoFonte)
            Assert.Equal(0, salvo.IdRestaurante)
            Assert.Equal(57, salvo.TamanhoBobina)
            Assert.Equal("http://127.0.0.1:1/pos/order/pop", salvo.URL_API)
        Finally
            Directory.SetCurrentDirectory(pasta)
        End Try
    End Sub

    <Fact>
    Public Sub DorleRelLeVariosPedidosNoRootEIgnoraRespostaCurta()
        Dim plataforma = Path.Combine(Servidor, "plataforma")
        Exemplo("1001.xml", 7101, plataforma)
        Exemplo("1001.xml", 7102, plataforma)

        Dim pedidos = New DorleRel(Token).GetPedidoDorleRel()

        Assert.Equal({7101, 7102}, pedidos.Select(Function(p) p.id.Value))
        Assert.Equal({"Pizza Margherita", "Refrigerante lata", "Taxa de entrega"}, pedidos(0).item.Select(Function(i) i.name))
        Assert.Equal("Borda de catupiry", pedidos(0).item(0).options.Single().name)

        File.WriteAllText(Path.Combine(plataforma, "7103.xml"), "<order><id>7103</id><type>pickup</type></order>")
        Assert.Null(New DorleRel(Token).GetPedidoDorleRel())
    End Sub

End Class
