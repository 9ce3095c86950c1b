Imports ImpressaoAPP

''' <summary>
''' xUnit builds a new instance for every test, so this constructor calls Entrar with "ImpressaoAPP"
''' before each test in the class.
''' </summary>
Public Class RegrasTestes

    Public Sub New()
        Entrar("ImpressaoAPP")
    End Sub

    <Fact>
    Public Sub ConverterDivideAPizzaEmSaboresComBordaEObservacao()
        ' The pizza lists three flavours and two borders, and its observation follows the border
        ' line. The test expects the "Nada" border to produce no item, so only one additional item
        ' exists.
        Dim pizza As New GenericItem With {.item_pedido_descricao = "Pizza Grande", .item_pedido_qtd = 1, .item_pedido_valor_unitario = 10,
            .item_pedido_observacoes = "*Sabores*: Calabresa, Mussarela, Atum" & vbCrLf & "*Borda*: Borda recheada, Nada" & vbCrLf & "*Observações:* sem cebola"}
        Dim suco As New GenericItem With {.item_pedido_descricao = "Suco", .item_pedido_qtd = 1, .item_pedido_observacoes = ""}

        ' The expected order is the flavour lines first, then the border, and the drink last.
        Dim itens = New Converter().GetProdutoVendidos(New List(Of GenericItem) From {pizza, suco})

        Dim sabores = itens.Where(Function(i) i.isPizza).ToList()
        ' The expected names keep the space that followed each comma, so the flavours are not
        ' trimmed.
        Assert.Equal({"Calabresa", " Mussarela", " Atum"}, sabores.Select(Function(i) i.item_pedido_descricao))
        ' Each flavour is expected to carry a third of the quantity: the Double 1/3 converted to
        ' Decimal.
        Assert.All(sabores, Sub(s) Assert.Equal(New Decimal(1 / 3), s.item_pedido_qtd))
        ' 10,00 over three flavours: only the first line carries the 0,01 left by rounding.
        Assert.Equal({9.99D, 10D, 10D}, sabores.Select(Function(i) i.item_pedido_valor_unitario))
        Dim borda = itens.Single(Function(i) i.isAdicional)
        Assert.Equal("Borda recheada", borda.item_pedido_descricao)
        Assert.Equal("sem cebola", borda.item_pedido_observacoes)
        ' All four lines split from the pizza share codigo_ref 1, which ties them together.
        Assert.All(sabores.Append(borda), Sub(s) Assert.Equal(1, s.codigo_ref))
        ' The drink has an empty observation but still passes through unchanged, as the last item.
        Assert.False(itens.Last().isPizza)
        Assert.Equal("Suco", itens.Last().item_pedido_descricao)
    End Sub

    <Fact>
    Public Sub ConverterNaoConverteItemSemObservacao()
        ' When the only item's observations are left as Nothing, the result is Nothing rather than
        ' an empty list.
        Assert.Null(New Converter().GetProdutoVendidos(New List(Of GenericItem) From {New GenericItem With {.item_pedido_descricao = "Suco"}}))
    End Sub

    <Fact>
    Public Sub ConfiguracaoNovaTemOsPadroesESalvarTrocaValoresInvalidos()
        ' The working directory is captured so the Finally block can restore it whatever fails
        ' inside.
        Dim pasta = Directory.GetCurrentDirectory()
        Entrar("configuracao")
        Try
            ' With the file gone, GetConfigApp is expected to return the defaults asserted below.
            File.Delete("c:/DorleRel/apponline.config")
            Dim padrao = New AppOnlineBLL().GetConfigApp()
            Assert.Equal("token", padrao.Token)
            Assert.Equal(1, padrao.Vias)
            Assert.Equal(10, padrao.TamanhoFonte)
            Assert.Equal(75, padrao.TamanhoBobina)
            Assert.Equal("", padrao.URL_API)
            Assert.Equal(0, padrao.IdRestaurante)
            Assert.False(padrao.ImprimirPedidoPendente)

            ' An older file without Ativo is read as not active.
            File.WriteAllText("c:/DorleRel/apponline.config", Text.RegularExpressions.Regex.Replace(File.ReadAllText("c:/DorleRel/apponline.config"), "<add key=""Ativo""[^>]*>", ""))
            ' Caixas(5) is started before the read, and its result must be 0 for the file without
            ' Ativo.
            Dim mensagens = Caixas(5)
            Dim antigo = New AppOnlineBLL().GetConfigApp()
            Assert.Equal(0, mensagens.Result)
            Assert.False(antigo.Ativo)

            ' The invalid entries check how saving treats them. "duas" for vias and "x" for the ID
            ' are both stored as 0. The empty font size keeps 10, and checking bobina57 gives 57.
            Using tela As New Form_config
                tela.Show()
                Assert.Contains("PDF", tela.ComboImpressoras.Items.Cast(Of String))
                tela.ComboImpressoras.Text = "PDF"
                tela.txtVias.Text = "duas"
                tela.txtTamanhoFonte.Text = ""
                tela.txtIDApp.Text = "x"
                tela.txtURL_Pedido.Text = "http://127.0.0.1:1/pos/order/pop"
                tela.bobina57.Checked = True
                ' The answer is armed before the click so that the dialog raised by saving gets a
                ' reply. Wait(5000) fails the test if that does not happen within five seconds.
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
        ' Two copies of the same sample, with ids 7101 and 7102, are expected back together in
        ' that order.
        Dim plataforma = Path.Combine(Servidor, "plataforma")
        Exemplo("1001.xml", 7101, plataforma)
        Exemplo("1001.xml", 7102, plataforma)

        Dim pedidos = New DorleRel(Token).GetPedidoDorleRel()

        Assert.Equal({7101, 7102}, pedidos.Select(Function(p) p.id.Value))
        Assert.Equal({"Pizza Margherita", "Refrigerante lata", "Taxa de entrega"}, pedidos(0).item.Select(Function(i) i.name))
        Assert.Equal("Borda de catupiry", pedidos(0).item(0).options.Single().name)

        ' One incomplete order, holding only an id and a type, makes the whole read return
        ' Nothing, not just that order.
        File.WriteAllText(Path.Combine(plataforma, "7103.xml"), "<order><id>7103</id><type>pickup</type></order>")
        Assert.Null(New DorleRel(Token).GetPedidoDorleRel())
    End Sub

    <Fact>
    Public Sub TextoQuebradoAvancaUmaLinhaInteiraPorParteDeLinha()
        Dim fonte As New Font("Arial", 10)
        Dim texto = "Rua das Flores, 123 - Centro, apartamento 45"
        ' The box is 1 / 1.3 of the text's width, so the text takes a second line in part.
        Dim largura = CInt(TextRenderer.MeasureText(texto, fonte).Width / 1.3)
        Using imagem As New Bitmap(600, 200), grafico = Graphics.FromImage(imagem)
            Dim pagina As New Printing.PrintPageEventArgs(grafico, New Rectangle(0, 0, 600, 200), New Rectangle(0, 0, 600, 200), Nothing)
            Dim linhaImpressaoAPP As Single = 0
            ' The same call runs on both BaseImpressao classes, and the line is passed by
            ' reference. Both must advance two full font heights plus 5, so a partly filled second
            ' line counts as a whole one.
            Call New BaseImpressao With {.Bobina = largura}.AddRectLinhaInteira(pagina, texto, fonte, 0, linhaImpressaoAPP, StringAlignment.Near)
            Dim linhaTalriTia As Single = 0
            Call New TalriTia.BaseImpressao With {.Bobina = largura}.AddRectLinhaInteira(pagina, texto, fonte, 0, linhaTalriTia, StringAlignment.Near)

            Assert.Equal(CSng(fonte.Height * 2 + 5), linhaImpressaoAPP)
            Assert.Equal(CSng(fonte.Height * 2 + 5), linhaTalriTia)
        End Using
    End Sub

End Class
