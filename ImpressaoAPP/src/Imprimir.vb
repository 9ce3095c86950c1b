' Prints a non-fiscal order receipt on one or two roll printers. Cupom checks the order and item
' list, sizes a single tall page from the roll width and the number of entries, and calls Print
' for each copy on each configured printer that is installed. Each Print raises
' pdRelatorios_PrintPage, which rebuilds pens and fonts, resets the vertical cursor Linha, and
' draws the header, customer data, products and payment in that order, advancing Linha after each
' block. ImprimirProdutos must run before ImprimirPagamento because it recomputes the
' TotalDesconto field that the payment block reads.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Text

Public Class Imprimir
    Inherits BaseImpressao
    ''' <summary>
    ''' Pedido, Pagamento and Cliente share the order type. The header and customer blocks read
    ''' Pedido, the totals read Pagamento, and name, phone, email and address come from Cliente,
    ''' which may be Nothing.
    ''' </summary>
    Public Property Pedido As order
    Public Property Pagamento As order
    Public Property Cliente As order
    ''' <summary>
    ''' Number of copies sent to each matching printer. Zero or less prints nothing, because the
    ''' copy loops run from 0 to Vias - 1.
    ''' </summary>
    Public Property Vias As Int16

    ''' <summary>
    ''' Cupom reads slots 0 and 1, so the array needs at least two entries. A shorter array throws
    ''' inside Cupom and the error is logged.
    ''' </summary>
    Public Property NomeImpressora As String()
    ''' <summary>
    ''' Base size in points for every font. IniciarFontes subtracts 2 for the footer font, so a
    ''' value of 2 or less makes that Font constructor throw.
    ''' </summary>
    Public Property TamanhoFonte As Int16
    ''' <summary>
    ''' Roll width input that Cupom scales into Bobina, the drawing width used for separators and
    ''' for wrapping text.
    ''' </summary>
    Public Property TamanhoBobina As Int16
    ''' <summary>
    ''' Order entries in print order. Fee and promotion entries are mixed in with products and are
    ''' told apart by their type field.
    ''' </summary>
    Public Property Lista As List(Of item)
    ''' <summary>
    ''' Sum of the discounts found while laying out products. ImprimirProdutos resets and fills it,
    ''' and ImprimirPagamento reads it later on the same page.
    ''' </summary>
    Private TotalDesconto As Decimal
    ''' <summary>
    ''' The logger is created only when the first error reaches a Catch block.
    ''' </summary>
    Private ReadOnly Log As New Lazy(Of Log)
    ''' <summary>
    ''' Returns early with a message box when Pedido or Lista is missing or when there is no default
    ''' printer, since the page handler dereferences both.
    ''' </summary>
    Public Sub Cupom(Optional ByVal VisualizaCupom As Boolean = False)
        Dim nome_impressora As String = ""
        Try
            If IsNothing(Pedido) Then
                MsgBox("Não foi possivel carregar o pedido a ser impresso." & vbCrLf &
                       "Entre em contato com o suporte tecnico!")
                Exit Sub
            End If

            If IsNothing(Lista) Then
                MsgBox("Não foi possivel Listar os produtos a ser impresso." & vbCrLf &
                       "Entre em contato com o suporte tecnico!")
                Exit Sub
            End If

            Dim pd As New PrintDocument
            ' The default printer's name is only used here as a gate; the target is replaced below
            ' when a configured name matches.
            nome_impressora = pd.PrinterSettings.PrinterName
            AddHandler pd.PrintPage, AddressOf pdRelatorios_PrintPage


            If String.IsNullOrWhiteSpace(nome_impressora) Then
                MsgBox("Impressão padrão não selecionada", MsgBoxStyle.Information, "Impressoras")
                Exit Sub
            End If
            ' Example: a TamanhoBobina of 80 gives Math.Round(301.6) = 302 for Bobina. The page is
            ' then 322 wide and, for 5 list entries, 2000 + 100 = 2100 tall, in the hundredths of
            ' an inch that PaperSize uses, so the whole receipt fits on the single page the
            ' handler produces.
            Bobina = Math.Round(TamanhoBobina * 3.77, 0)
            ' deixar o papel com tamnho dinamico
            pd.DefaultPageSettings.PaperSize = New PaperSize("personal", Bobina + 20, 2000 + (20 * Lista.Count))
            pd.PrinterSettings.PrinterName = nome_impressora

            ' Each installed printer name is compared with both configured names, so a printer
            ' named in both slots receives 2 × Vias copies. Every Print call runs the PrintPage
            ' handler again from its start.
            For Each printer As String In ImpressorasInstaladas()
                If NomeImpressora(0) = printer Then
                    pd.PrinterSettings.PrinterName = NomeImpressora(0)
                    For i = 0 To Vias - 1
                        pd.Print()
                    Next
                End If
                If NomeImpressora(1) = printer Then
                    pd.PrinterSettings.PrinterName = NomeImpressora(1)
                    For i = 0 To Vias - 1
                        pd.Print()
                    Next
                End If
            Next
        Catch ex As Drawing.Printing.InvalidPrinterException
            ' Thrown by the printing calls when the printer settings name a printer that is not
            ' valid.
            MsgBox("IMPRESSORA NÃO CADASTRADA", MsgBoxStyle.Information, "IMPRESSORAS")
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Fonts are created again for every page because the page handler releases them at its end.
    ''' </summary>
    Private Sub IniciarFontes()
        Try

            FonteNegrito = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            FonteTitulo = New Font("Arial", TamanhoFonte + 1, FontStyle.Bold)
            FonteSubtitulo = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            FonteRodape = New Font("Arial", TamanhoFonte - 2, FontStyle.Regular)
            FonteNormal = New Font("Arial", TamanhoFonte, FontStyle.Regular)
            FonteSublinhada = New Font("Arial", TamanhoFonte, FontStyle.Underline)
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Throw
        End Try
    End Sub
    Private Sub ImprimirCabecalho(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' Linha is the shared vertical cursor: each block draws at it and then advances it.
            e.Graphics.DrawString("════╗ CUPOM NÃO FISCAL ╔════", FonteSubtitulo, Brushes.Black, 10, Linha, New StringFormat)
            ' The advance uses the title font height even though the line is drawn in the subtitle
            ' font.
            Linha += FonteTitulo.Height + 5
            ' Now() is implicitly converted to the current date and time text in the running
            ' culture's format.
            e.Graphics.DrawString(Now(), FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
            Linha += 20
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Throw
        End Try
    End Sub
    Private Sub ImprimirDadosCliente(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim endereco As String = ""
        Try
            ' Without a client the address stays empty, so the address line is skipped. The name,
            ' phone and email texts become empty through the ?. operator.
            If Not IsNothing(Cliente) Then
                endereco = Cliente.client_address
            End If

            Linha += 10
            Dim tipo As String
            e.Graphics.DrawString("PEDIDO: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            ' Value columns scale with the font size: with TamanhoFonte 9, the order id is drawn
            ' at 9 × 6 + 8 = 62 and the type label at 9 × 16 + 4 = 148.
            e.Graphics.DrawString(Pedido.id.ToString(), FonteTitulo, Brushes.Black, (FonteTitulo.Size * 6) + 8, Linha, New StringFormat)
            ' Unknown order types fall back to Entrega, so they also print the address when one
            ' exists. Both table_reservation and order_ahead map to Local.
            Select Case Pedido.type
                Case "pickup"
                    tipo = "Retira"
                Case "delivery"
                    tipo = "Entrega"
                Case "table_reservation"
                    tipo = "Local"
                Case "order_ahead"
                    tipo = "Local"
                Case "dine_in"
                    tipo = "Mesa"
                Case Else
                    tipo = "Entrega"
            End Select
            e.Graphics.DrawString(tipo, FonteNormal, Brushes.Black, (FonteNormal.Size * 16) + 4, Linha, New StringFormat)
            Linha += FonteNegrito.Height + 5
            e.Graphics.DrawString("NOME: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Cliente?.client_first_name & If(IsNothing(Cliente?.client_last_name), "", " " & Cliente.client_last_name), FonteNormal, Brushes.Black, (FonteNormal.Size * 5) + 5, Linha, New StringFormat)
            Linha += FonteNegrito.Height + 5
            ' An address of two characters or fewer is treated as absent.
            If tipo.Equals("Entrega") AndAlso endereco.Length > 2 Then
                e.Graphics.DrawString("END: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                AddRectLinhaInteira(e, endereco, FonteNormal, (FonteNormal.Size * 4) + 6, Linha, StringAlignment.Near, False)
                Linha += FonteNormal.Height + 5
            End If

            ' table_number is nullable, and the MESA line appears for any order type that carries
            ' a value.
            If Not IsNothing(Pedido.table_number) Then
                e.Graphics.DrawString("MESA: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(Pedido.table_number.Value, FonteNormal, Brushes.Black, (FonteNormal.Size * 5) + 5, Linha, New StringFormat)
                Linha += FonteNegrito.Height + 5
            End If

            e.Graphics.DrawString("TELEFONE: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Cliente?.client_phone, FonteNormal, Brushes.Black, (FonteNormal.Size * 9) + 1, Linha, New StringFormat)
            Linha += FonteTitulo.Height + 5

            e.Graphics.DrawString("EMAIL: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Cliente?.client_email, FonteNormal, Brushes.Black, (FonteNormal.Size * 9) + 1, Linha, New StringFormat)
            Linha += 20
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Works in two passes. The first turns list entries into three arrays indexed by list position
    ''' (product text with options, the quantity-by-price line, and the observation) and totals the
    ''' discounts. The second draws each slot, wraps long text to the roll width, and picks the
    ''' vertical gaps from what follows.
    ''' </summary>
    Private Sub ImprimirProdutos(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim TAMANHO_LISTA As Int16 = Lista.Count
        Dim ContaLista As Int16 = 0
        Dim ProdutosComprados As StringBuilder = New StringBuilder(60)
        Dim It As New item
        TotalDesconto = 0
        Dim PularLinha As Boolean
        ' Arrays declared with the bound TAMANHO_LISTA get one extra slot in VB, and that spare
        ' index keeps PRODUTORESUMIDO(i + 1) in range for the last entry.
        Dim PRODUTORESUMIDO(TAMANHO_LISTA) As String
        Dim OBSPRODUTO(TAMANHO_LISTA) As String
        Dim PRODUTOQ_VEZES_VALOR(TAMANHO_LISTA) As String
        Dim i As Integer = 0
        Dim charsFitted As Integer
        Dim linesFilled As Integer
        Dim temDescricaoProduto As Boolean = False
        Dim item_promo As item = Nothing
        Dim QUANTIDADE As Integer = 1
        Dim itemPromo As String = String.Empty
        Dim item_delivery As item = Nothing
        Dim item_cupom As item = Nothing
        Try
            Dim resumoSize As New SizeF(Bobina, FonteNormal.Height)
            Dim obsSize As New SizeF(Bobina - 40, FonteNormal.Height)
            For ContaLista = 0 To TAMANHO_LISTA - 1
                It = Lista.Item(ContaLista)
                ' Fee and promotion entries fill no array slot, so their indexes stay Nothing and
                ' the second pass draws nothing for them.
                If It.type.ToUpper.Equals("DELIVERY_FEE") Then
                    item_delivery = It
                ElseIf It.type.ToUpper.Equals("PROMO_CART") Then ' Cupons
                    item_cupom = It
                    TotalDesconto += It.item_discount
                ElseIf It.type.ToUpper.Equals("PROMO_ITEM") Then
                    ' A PROMO_ITEM applies to the next product entry: its quantity replaces that
                    ' product's quantity and its name is appended to that product's observation,
                    ' and both are cleared once used.
                    item_promo = It
                    itemPromo = It.name
                    TotalDesconto += It.item_discount
                Else

                    ProdutosComprados = New StringBuilder
                    If IsNothing(item_promo) Then
                        QUANTIDADE = It.quantity
                    Else
                        QUANTIDADE = item_promo.quantity
                        item_promo = Nothing
                    End If

                    ProdutosComprados.Append(QUANTIDADE & " ● " & It.name)
                    ' The unit price is derived. For example, quantity 2 with a total of 25 gives
                    ' "2 x 12.50 = 25.00" in a culture that uses a dot as the decimal separator.
                    PRODUTOQ_VEZES_VALOR(ContaLista) = QUANTIDADE & " x " & FormatNumber((It.total_item_price) / QUANTIDADE, 2) & " = " & FormatNumber(It.total_item_price, 2)
                    PRODUTORESUMIDO(ContaLista) = ProdutosComprados.ToString

                    ' The observation joins the instructions and the pending promotion name with a
                    ' space, so it is at least one character long whenever it is set.
                    If Not It.instructions.Equals(String.Empty) Or Not itemPromo.Equals(String.Empty) Then
                        OBSPRODUTO(ContaLista) = It.instructions & " " & itemPromo
                        itemPromo = String.Empty
                    End If
                    If It.options.Count > 0 Then
                        ProdutosComprados.Append(vbCrLf)
                        For Each Adc As adicional In It.options
                            ' Options with a non-numeric quantity are left out, and a quantity of
                            ' 1 omits the count prefix.
                            If IsNumeric(Adc.quantity) Then

                                If Adc.quantity > 1 Then
                                    ' The six spaces before the arrow put it at character 7, the
                                    ' position the drawing pass tests with Mid.
                                    ProdutosComprados.Append("      → " & Adc.quantity & "x " & Adc.name & vbCrLf)

                                Else
                                    ProdutosComprados.Append("      → " & Adc.name & vbCrLf)
                                End If
                            End If
                        Next
                        ' Replaces the text stored before the options were appended, now with one
                        ' option per line.
                        PRODUTORESUMIDO(ContaLista) = ProdutosComprados.ToString
                    End If


                End If

            Next
            LinhaAtual = 0
            Linha += FonteNormal.Height + 5

            ' Second pass over indexes 0 to TAMANHO_LISTA - 1. Slots left empty by fee and
            ' promotion entries are skipped by the Nothing and whitespace checks.
            While Not i > TAMANHO_LISTA - 1
                PularLinha = False


                If Not IsNothing(PRODUTORESUMIDO(i)) Then
                    While PRODUTORESUMIDO(i).Length > 0
                        ' MeasureString, given a layout area one line tall and Bobina wide,
                        ' reports in charsFitted how much of the remaining text fits on one line.
                        ' That prefix is drawn and cut off, and the loop repeats until no text
                        ' remains.
                        e.Graphics.MeasureString(PRODUTORESUMIDO(i), FonteNormal, resumoSize, StringFormat.GenericDefault, charsFitted, linesFilled)
                        e.Graphics.DrawString(PRODUTORESUMIDO(i).Substring(0, charsFitted), FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)

                        ' The gap below each drawn line is a single font height when the next slot
                        ' holds an arrow line or when an observation or price line exists.
                        ' Otherwise 10 more is added. PularLinha records the arrow case for the
                        ' gaps further down.
                        If Mid(PRODUTORESUMIDO(i + 1), 7, 1) = "→" Then
                            Linha += FonteNormal.Height
                            PularLinha = True
                        ElseIf Not String.IsNullOrWhiteSpace(OBSPRODUTO(i)) Then
                            If Not IsNothing(OBSPRODUTO(i)) AndAlso OBSPRODUTO(i).Length > 2 Then
                                Linha += FonteNormal.Height
                            Else
                                Linha += FonteNormal.Height + 10
                            End If

                        ElseIf Not String.IsNullOrWhiteSpace(PRODUTOQ_VEZES_VALOR(i)) Then
                            If Not IsNothing(PRODUTOQ_VEZES_VALOR(i)) AndAlso PRODUTOQ_VEZES_VALOR(i).Length > 2 Then

                                Linha += FonteNormal.Height
                            Else
                                Linha += FonteNormal.Height + 10
                            End If
                        Else
                            Linha += FonteNormal.Height + 10
                        End If

                        LinhaAtual += 1
                        PRODUTORESUMIDO(i) = PRODUTORESUMIDO(i).Substring(charsFitted)
                    End While
                End If
                ' The price line is indented to x = 32 in the smaller footer font. Only a gap of
                ' 10 follows it when an observation will be printed underneath.
                If Not String.IsNullOrWhiteSpace(PRODUTOQ_VEZES_VALOR(i)) Then

                    e.Graphics.DrawString(PRODUTOQ_VEZES_VALOR(i), FonteRodape, Brushes.Black, 32, Linha, New StringFormat)

                    If Not String.IsNullOrWhiteSpace(OBSPRODUTO(i)) Then
                        Linha += 10

                    Else

                        If PularLinha Then
                            Linha += FonteRodape.Height

                        Else
                            Linha += FonteNormal.Height + 10
                        End If


                    End If
                End If
                If Not String.IsNullOrEmpty(OBSPRODUTO(i)) Then

                    ' Observations of two characters or fewer are not printed. For example, empty
                    ' instructions with the promotion name "X" give " X", which is skipped.
                    If OBSPRODUTO(i).Length > 2 Then

                        While OBSPRODUTO(i).Length > 0
                            ' Same measure, draw and trim loop as for the product text, but 40
                            ' narrower to match the indent, and drawn underlined.
                            e.Graphics.MeasureString(OBSPRODUTO(i), FonteNormal, obsSize, StringFormat.GenericDefault, charsFitted, linesFilled)

                            e.Graphics.DrawString(OBSPRODUTO(i).Substring(0, charsFitted), FonteSublinhada, Brushes.Black, 32, Linha, New StringFormat)
                            OBSPRODUTO(i) = OBSPRODUTO(i).Substring(charsFitted)
                            Linha += FonteNormal.Height
                        End While
                        If Not PularLinha Then
                            Linha += 10
                        End If

                    End If
                End If

                ' LinhaAtual counts wrapped lines and entries; the page handler resets it before
                ' each page.
                LinhaAtual += 1
                i = i + 1
            End While

            Linha += 20
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Chooses one of three total layouts from the payment data, then prints the payment method,
    ''' the free-text observations, and a footer with the order id and any scheduled time.
    ''' </summary>
    Private Sub ImprimirPagamento(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' When Pagamento is Nothing this is just a space, which the whitespace check below skips,
        ' so Pagamento.payment is never read there without a payment.
        Dim obs_final As String = Pagamento?.payment & " " & Pagamento?.instructions
        ' Column for amounts. With TamanhoFonte 9 it is 148, stored as a Short.
        Dim marginLeft As Short = (FonteNormal.Size * 16) + 4
        Try
            If Not IsNothing(Pagamento) Then

                ' The fee is derived and written back onto the Pagamento object. For example, a
                ' total of 55 and a subtotal of 50 give a fee of 5, which selects the
                ' subtotal-plus-fee layout.
                Pagamento.tax_value = Pagamento.total_price - Pagamento.sub_total_price
                If Pagamento.tax_value > 0 Then

                    Linha += 5
                    e.Graphics.DrawString("SUB PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.sub_total_price), FonteNormal, Brushes.Black, marginLeft, Linha, New StringFormat)
                    Linha += FonteTitulo.Height + 2
                    e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
                    Linha += 5
                    e.Graphics.DrawString("Taxa de Entrega:", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString("+" + FormatCurrency(Pagamento.tax_value), FonteRodape, Brushes.Black, marginLeft, Linha, New StringFormat)
                    Linha += FonteNormal.Height
                    e.Graphics.DrawLine(CanetaDaImpressora, marginLeft, Linha, Bobina, Linha)
                    Linha += 5
                    e.Graphics.DrawString("TOTAL PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)


                    Linha += 20
                ElseIf TotalDesconto > 0 Then
                    Linha += 5
                    e.Graphics.DrawString("SUB PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.total_price + TotalDesconto), FonteNormal, Brushes.Black, marginLeft, Linha, New StringFormat)
                    Linha += FonteTitulo.Height + 2
                    e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
                    Linha += 5
                    e.Graphics.DrawString("Descontos:", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString("-" + FormatCurrency(TotalDesconto), FonteRodape, Brushes.Black, marginLeft, Linha, New StringFormat)
                    Linha += FonteNormal.Height
                    e.Graphics.DrawLine(CanetaDaImpressora, marginLeft, Linha, Bobina, Linha)
                    Linha += 5
                    e.Graphics.DrawString("TOTAL PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                    Linha += 20


                Else
                    Linha += 5
                    e.Graphics.DrawString("TOTAL PEDIDO:", FonteTitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteTitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                    Linha += FonteTitulo.Height + 2
                    e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
                    Linha += 5
                End If

            Else
                ' With no payment data the order's own total is printed.
                Linha += 5
                e.Graphics.DrawString("TOTAL PEDIDO:", FonteTitulo, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(FormatCurrency(Pedido.total_price), FonteTitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                Linha += FonteTitulo.Height + 2
                e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
            End If


            Linha += 10
            If Not IsNothing(Pagamento) Then
                ' The amount printed is always the full total and only the label changes; unknown
                ' methods are labelled as cash.
                Select Case Pagamento.payment
                    Case "CASH"
                        e.Graphics.DrawString("DINHEIRO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                    Case "CARD"
                        e.Graphics.DrawString("CARTAO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                    Case "Cartão refeição/alimentação"
                        e.Graphics.DrawString("CARTAO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                    Case "Cartão na entrega"
                        e.Graphics.DrawString("CARTAO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                    Case "CARD_PHONE"
                        e.Graphics.DrawString("TICKET:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                    Case "Transferencia Bancaria"
                        e.Graphics.DrawString("PIX:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                    Case Else
                        e.Graphics.DrawString("DINHEIRO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, marginLeft, Linha, New StringFormat)
                        Linha += 20
                End Select
            End If
            If Not String.IsNullOrWhiteSpace(obs_final) Then
                ' A payment code is already printed under its label above, so only the instructions
                ' remain; free payment text is printed with them.
                If {"CASH", "CARD", "CARD_PHONE"}.Contains(Pagamento.payment) Then obs_final = Pagamento.instructions
                AddRectLinhaInteira(e, obs_final, FonteNormal, 5, Linha, StringAlignment.Near, False)
            End If


            Linha += 20
            ' The footer starts with a tag and the order id, then puts the payment instructions on
            ' the next line.
            Dim ObservacaoPedido As String = "[DorleRel] : " & Pedido.id & vbCrLf & Pagamento?.instructions
            Try
                ' A scheduled order adds its date and time. fulfill_at is converted to Date
                ' implicitly, and any conversion failure is swallowed so the footer still prints
                ' without the date.
                If Not IsNothing(Pagamento?.for_later) AndAlso Not String.IsNullOrWhiteSpace(Pagamento.fulfill_at) AndAlso Pagamento.for_later Then
                    Dim date_ As Date = Date.SpecifyKind(Pagamento.fulfill_at, DateTimeKind.Local)

                    ObservacaoPedido += vbCrLf & "Pedido Agendado: " & date_.ToShortDateString & " " & date_.ToShortTimeString
                End If
            Catch
            End Try

            e.Graphics.DrawString(ObservacaoPedido, FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per Print call and draws the whole receipt on one page. The section methods must
    ''' run in this order, since each starts at the Linha left by the previous one and the payment
    ''' block reads TotalDesconto from the products pass.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        CanetaDaImpressora = New Pen(Drawing.Color.Black, 1)
        CanetaMarcatexto = New Pen(Drawing.Color.Black, 1)
        ' Resetting the cursor here lets each copy, and each printer, start at the top of the
        ' page.
        Linha = 5
        LinhaAtual = 0

        IniciarFontes()
        ImprimirCabecalho(e)
        ' Separators are drawn at the cursor left by the previous section and span from x = 5 to
        ' the roll width.
        e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
        ImprimirDadosCliente(e)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)
        ImprimirProdutos(e)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)
        ImprimirPagamento(e)
        LiberarFontesECanetas()
        ' Always a single page, which is why Cupom sizes the paper from the number of entries.
        e.HasMorePages = False
    End Sub
End Class
