' Prints a non-fiscal order receipt on a roll printer through System.Drawing.Printing. Cupom
' checks that an order and its item list are set, sizes the page from the roll width and item
' count, picks the printer and calls Print once per copy. Each call raises pdRelatorios_PrintPage,
' which resets the shared drawing state and runs the header, customer, products and payment
' sections in that order. The sections pass the vertical position Linha along, each drawing at it
' and moving it down. ImprimirProdutos fills TotalDesconto, which ImprimirPagamento then reads, so
' products must be printed before the totals.
Imports System.Drawing
Imports System.Drawing.Printing

Public Class Imprimir
    Inherits BaseImpressao
    ''' <summary>
    ''' Sum of item discounts. ImprimirProdutos resets and accumulates it, and ImprimirPagamento
    ''' reads it to decide whether the totals block shows a discount line.
    ''' </summary>
    Dim TotalDesconto As Decimal
    ''' <summary>
    ''' Order being printed. Cupom refuses to print without it; its id is always printed, and its
    ''' total_price is printed when Pagamento is Nothing.
    ''' </summary>
    Property Pedido As order
    ''' <summary>
    ''' Source of the subtotal, total, payment code and instructions. It may be Nothing, in which
    ''' case only the order's own total is printed.
    ''' </summary>
    Property Pagamento As order
    ''' <summary>
    ''' Customer details; may be Nothing. Name, phone and email are read through null-conditional
    ''' access, so the labels still print without a customer.
    ''' </summary>
    Property Cliente As order
    ''' <summary>
    ''' Number of copies: Cupom calls Print this many times, so zero or a negative value prints
    ''' nothing.
    ''' </summary>
    Public Property Vias As Int16
    ''' <summary>
    ''' Preferred printer, used only when it exactly matches one of the names from
    ''' ImpressorasInstaladas; otherwise the default printer stays selected.
    ''' </summary>
    Public Property NomeImpressora As String
    ''' <summary>
    ''' Base point size for every font. The footer font is two points smaller, so a value of two or
    ''' less gives the Font constructor a size it rejects.
    ''' </summary>
    Public Property TamanhoFonte As Int16
    ''' <summary>
    ''' Roll width. Cupom scales it by 3.77 and rounds the result to get Bobina, the width used for
    ''' wrapping text and drawing separator lines.
    ''' </summary>
    Public Property TamanhoBobina As Int16
    ''' <summary>
    ''' Items of the order, each carrying quantity, name, total price, discount, instructions and
    ''' options.
    ''' </summary>
    Property Lista As List(Of item)


    Public Sub Cupom(Optional VisualizaCupom As Boolean = False)

        ' Receives the default printer name of a new PrintDocument; an empty name means no default
        ' is set, and the method stops before printing.
        Dim Impressora As String = ""
        Try
            If IsNothing(Pedido) Then
                MsgBox("Não foi possivel carregar o pedido a ser impresso." + vbCrLf + "Entre em contato com o suporte tecnico!")
                Exit Sub
            End If
            If IsNothing(Lista) Then
                MsgBox("Não foi possivel Listar os produtos a ser impresso." + vbCrLf + "Entre em contato com o suporte tecnico!")
                Exit Sub
            End If

            Dim pdRelatorios As New PrintDocument
            Impressora = pdRelatorios.PrinterSettings.PrinterName
            ' The handler draws every copy; each Print call raises it once for the single page.
            AddHandler pdRelatorios.PrintPage, AddressOf pdRelatorios_PrintPage

            If String.IsNullOrWhiteSpace(Impressora) Then MsgBox("Impressão padrão não selecionada", MsgBoxStyle.Information, "Impressoras") : Exit Sub

            ' Worked example: a roll value of 80 gives 80 * 3.77 = 301.6, which rounds to 302.
            Bobina = Math.Round(TamanhoBobina * 3.77, 0)

            ' PaperSize works in hundredths of an inch. The width adds 20 to Bobina, and the
            ' height starts at 2000 and grows 20 per item, so 5 items on a 302 roll give 322 by
            ' 2100. One tall page holds the whole ticket because PrintPage never asks for more
            ' pages.
            pdRelatorios.DefaultPageSettings.PaperSize = New PaperSize("personal", Bobina + 20, 2000 + (20 * Lista.Count))
            pdRelatorios.PrinterSettings.PrinterName = Impressora

            ' The default is replaced only when the configured name is installed, so an unknown
            ' name silently falls back to the default printer.
            For Each objImpressao As String In ImpressorasInstaladas()
                If NomeImpressora = objImpressao Then
                    pdRelatorios.PrinterSettings.PrinterName = NomeImpressora
                    Exit For
                End If
            Next
            ' Each Print call runs the whole PrintPage handler again, producing one full copy.
            For i As Integer = 0 To Vias - 1
                pdRelatorios.Print()
            Next i

        Catch ex As System.Drawing.Printing.InvalidPrinterException
            MsgBox("IMPRESSORA NÃO CADASTRADA", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "IMPRESSORAS")
        Catch ex As Exception
            ' Any other failure is reported with the method name and the innermost exception text
            ' and is not rethrown, so the caller gets no failure signal.
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + " " & ex.GetBaseException().ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Falha :/")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the six Arial fonts from TamanhoFonte; for example, 8 gives a title of 9, a footer
    ''' of 6 and 8 for the rest. On failure it sets Erro and rethrows, which ends the page before
    ''' anything is drawn.
    ''' </summary>
    Private Sub IniciarFontes()
        Try
            FonteNegrito = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            FonteTitulo = New Font("Arial", TamanhoFonte + 1, FontStyle.Bold)
            FonteSubtitulo = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            FonteRodape = New Font("Arial", TamanhoFonte - 2)
            FonteNormal = New Font("Arial", TamanhoFonte)
            FonteSublinhada = New Font("Arial", TamanhoFonte, FontStyle.Underline)
        Catch ex As Exception
            Erro = "Erro ao iniciar as fontes"
            Throw
        End Try
    End Sub
    Private Sub ImprimirCabecalho(e As PrintPageEventArgs)
        Try
            ' The title is drawn at x 10 in the subtitle font, but the gap after it uses the title
            ' font's height.
            e.Graphics.DrawString("════╗ CUPOM NÃO FISCAL ╔════", FonteSubtitulo, Brushes.Black, 10, Linha, New StringFormat)
            Linha += FonteTitulo.Height + 5
            ' Now is converted to text using the current culture's date and time format.
            e.Graphics.DrawString(Now, FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
            Linha += 20
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + " " & ex.GetBaseException().ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Falha :/")
            Throw
        End Try
    End Sub
    Private Sub ImprimirDadosCliente(e As PrintPageEventArgs)
        Dim EnderecoFinal As String = ""

        Try
            ' EnderecoFinal stays empty without a customer, so the address area receives empty
            ' text.
            If Not IsNothing(Cliente) Then EnderecoFinal = Cliente.client_address


            Linha += 10
            e.Graphics.DrawString("PEDIDO: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            ' X positions are derived from font size times a character count. With TamanhoFonte 8
            ' the title font is 9, so the order id starts at 9 * 6 + 8 = 62 and "Entrega" at 8 *
            ' 16 + 4 = 132.
            e.Graphics.DrawString(Pedido.id.ToString, FonteTitulo, Brushes.Black, (FonteTitulo.Size * 6) + 8, Linha, New StringFormat)
            e.Graphics.DrawString("Entrega", FonteNormal, Brushes.Black, (FonteNormal.Size * 16) + 4, Linha, New StringFormat)

            Linha += FonteNegrito.Height + 5

            e.Graphics.DrawString("NOME: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            ' The last name is added, with a leading space, only when it is present, so a first
            ' name alone prints with no trailing space.
            e.Graphics.DrawString(Cliente?.client_first_name + If(IsNothing(Cliente?.client_last_name), "", " " + Cliente.client_last_name), FonteNormal, Brushes.Black, (FonteNormal.Size * 5) + 5, Linha, New StringFormat)

            Linha += FonteNegrito.Height + 5

            e.Graphics.DrawString("END: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)

            ' The address goes to AddRectLinhaInteira at the same Linha as its label; this method
            ' does not move Linha again before the telephone label.
            AddRectLinhaInteira(e, EnderecoFinal, FonteNormal, FonteNormal.Size * 4 + 6, Linha, StringAlignment.Near, False)

            e.Graphics.DrawString("TELEFONE: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Cliente?.client_phone, FonteNormal, Brushes.Black, (FonteNormal.Size * 9) + 1, Linha, New StringFormat)

            Linha += FonteTitulo.Height + 5

            e.Graphics.DrawString("EMAIL: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Cliente?.client_email, FonteNormal, Brushes.Black, (FonteNormal.Size * 9) + 1, Linha, New StringFormat)

            Linha += 20
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + " " & ex.GetBaseException().ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Falha :/")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Works in two passes. The first builds, for each item, the name-and-options text, the price
    ''' line and the note; the second draws them, wrapping text to the roll width. TotalDesconto is
    ''' rebuilt from zero on every page, so each copy shows the same totals.
    ''' </summary>
    Private Sub ImprimirProdutos(e As PrintPageEventArgs)
        Dim Qtd_Item As Int16 = Lista.Count, IncrementoIten As Int16 = 0
        Dim StrBuilderItem As New System.Text.StringBuilder(60)
        Dim Item As New item
        TotalDesconto = 0
        Dim objAdicional As adicional

        ' With upper bound Qtd_Item, each array has one slot more than there are items. The extra
        ' slot stays Nothing, and the look-ahead at I_Item + 1 reads it for the last item.
        Dim A_Itens(Qtd_Item) As String
        Dim A_Observacao(Qtd_Item) As String
        Dim A_Preco(Qtd_Item) As String
        Dim I_Item As Integer = 0
        Dim charsFitted As Integer, linesFilled As Integer
        Dim PularLinha As Boolean = False
        Try
            Dim SizeTamanhoBobina As New SizeF(Bobina, FonteNormal.Height)
            Dim SizeTamanhoBobinaMenorMargens As New SizeF(Bobina - 40, FonteNormal.Height)
            For IncrementoIten = 0 To Qtd_Item - 1
                Item = Lista.Item(IncrementoIten)
                StrBuilderItem = New System.Text.StringBuilder

                StrBuilderItem.Append(Item.quantity & " ● " & Item.name)
                If Item.item_discount > 0 Then
                    TotalDesconto += Item.item_discount
                    ' The unit price is total_item_price divided by quantity. For quantity 2,
                    ' total 30 and discount 5, the line reads 2 x 15 Desc: 5 = 25, each number
                    ' with two decimals.
                    A_Preco(IncrementoIten) = Item.quantity & " x " & FormatNumber((Item.total_item_price / Item.quantity), 2) & " Desc: " & FormatNumber(Item.item_discount, 2) & " = " & FormatNumber(Item.total_item_price - Item.item_discount, 2)
                Else : A_Preco(IncrementoIten) = Item.quantity & " x " & FormatNumber((Item.total_item_price / Item.quantity), 2) & " = " & FormatNumber(Item.total_item_price, 2)
                End If


                ' Stored now so an item without options keeps just its name line; it is
                ' overwritten below when options are appended.
                A_Itens(IncrementoIten) = StrBuilderItem.ToString

                ' A note equal to the empty string leaves its slot Nothing, which the drawing pass
                ' treats as no note.
                If Not Item.instructions.Equals(String.Empty) Then A_Observacao(IncrementoIten) = Item.instructions

                If Item.options.Count > 0 Then ' Se ter opcionais

                    ' Each option line starts with six spaces and then an arrow, putting the arrow
                    ' at character 7, the position the drawing pass tests. Options repeat the
                    ' item's quantity.
                    StrBuilderItem.Append(vbCrLf)
                    For Each objAdicional In Item.options
                        StrBuilderItem.Append("      → " & Item.quantity & "x" & objAdicional.name & vbCrLf)
                    Next
                    A_Itens(IncrementoIten) = StrBuilderItem.ToString
                End If
            Next
            ' Second pass: Linha moves one normal-font line below the separator before the first
            ' item.
            LinhaAtual = 0
            Linha += FonteNormal.Height + 5
            I_Item = 0
            Do While I_Item <= Qtd_Item - 1

                PularLinha = False
                Do While A_Itens(I_Item).Length > 0

                    ' charsFitted gives how much text fits one line of the roll width.
                    ' Each pass draws that part and drops it from the string until nothing is
                    ' left.
                    e.Graphics.MeasureString(A_Itens(I_Item), FonteNormal, SizeTamanhoBobina, StringFormat.GenericDefault, charsFitted, linesFilled)

                    ' Substring(0, charsFitted) is the part that fits the roll width; the rest is
                    ' kept for the next pass of the loop.
                    e.Graphics.DrawString(A_Itens(I_Item).Substring(0, charsFitted), FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)

                    ' Looks at the entry after the current one. If its seventh character is the
                    ' option arrow, Linha advances one line and PularLinha is set, which shrinks
                    ' the gap after the price.
                    If Mid(A_Itens(I_Item + 1), 7, 1) = "→" Then
                        Linha += FonteNormal.Height : PularLinha = True

                    ElseIf Not String.IsNullOrWhiteSpace(A_Observacao(I_Item)) Then ' Se ter observação linha abaixo
                        ' Notes of two characters or fewer are not printed later, so they get the
                        ' wider gap of a line plus 10.
                        If A_Observacao(I_Item).Length > 2 Then Linha += FonteNormal.Height Else Linha += FonteNormal.Height + 10


                    ElseIf Not String.IsNullOrWhiteSpace(A_Preco(I_Item)) Then ' Se ter Preco
                        ' The first pass gives every item a price text longer than two characters,
                        ' so an item without a note advances one normal line here.
                        If A_Preco(I_Item).Length > 2 Then
                            Linha += FonteNormal.Height
                        Else
                            Linha += FonteNormal.Height + 10
                        End If
                    Else
                        Linha += FonteNormal.Height + 10
                    End If
                    LinhaAtual += 1
                    A_Itens(I_Item) = A_Itens(I_Item).Substring(charsFitted)
                Loop

                ' The price is indented to x 32 in the smaller footer font. The gap after it is 10
                ' when a note follows, the footer height when PularLinha is set, and a normal line
                ' plus 10 otherwise.
                If Not String.IsNullOrWhiteSpace(A_Preco(I_Item)) Then

                    e.Graphics.DrawString(A_Preco(I_Item), FonteRodape, Brushes.Black, 32, Linha, New StringFormat)
                    If Not String.IsNullOrWhiteSpace(A_Observacao(I_Item)) Then
                        Linha += 10
                    Else
                        If PularLinha Then
                            Linha += FonteRodape.Height
                        Else
                            Linha += FonteNormal.Height + 10
                        End If
                    End If
                End If

                If Not String.IsNullOrEmpty(A_Observacao(I_Item)) Then
                    ' Only notes longer than two characters are printed. They are wrapped to 40
                    ' less than the roll width because they start at x 32, and drawn underlined.
                    If A_Observacao(I_Item).Length > 2 Then

                        Do While A_Observacao(I_Item).Length > 0

                            e.Graphics.MeasureString(A_Observacao(I_Item), FonteNormal, SizeTamanhoBobinaMenorMargens, StringFormat.GenericDefault, charsFitted, linesFilled)

                            e.Graphics.DrawString(A_Observacao(I_Item).Substring(0, charsFitted), FonteSublinhada, Brushes.Black, 32, Linha, New StringFormat)
                            A_Observacao(I_Item) = A_Observacao(I_Item).Substring(charsFitted)
                            Linha += FonteNormal.Height
                        Loop
                        ' The closing 10-unit gap after a note is skipped when PularLinha was set.
                        If Not PularLinha Then Linha += 10

                    End If
                End If
                ' LinhaAtual counts drawn lines; it is reset here and at the start of each page.
                LinhaAtual += 1
                I_Item += 1
            Loop
            Linha += 20
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + " " & ex.GetBaseException().ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Falha :/")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Prints a totals block chosen by the numbers, then the payment label with the total, any
    ''' payment text and a fixed footer text.
    ''' </summary>
    Private Sub ImprimirPagamento(e As PrintPageEventArgs)

        ' Built with null-conditional access, so with no payment it is a single space. The
        ' whitespace test below skips that, which keeps Pagamento.payment from being read when
        ' Pagamento is Nothing.
        Dim Informacao As String = Pagamento?.payment & " " & Pagamento?.instructions
        ' With TamanhoFonte 8 the amounts start at 8 * 16 + 4 = 132, the same column as "Entrega"
        ' in the customer block.
        Dim LarguraDoPreco As Int16 = (FonteNormal.Size * 16) + 4
        Try
            If Not IsNothing(Pagamento) Then

                ' tax_value is overwritten with total minus subtotal; for a total of 55 and a
                ' subtotal of 50 it is 5, so the delivery-fee layout is used. When it is positive,
                ' the discount layout is not shown even if TotalDesconto is above zero.
                Pagamento.tax_value = Pagamento.total_price - Pagamento.sub_total_price
                If Pagamento.tax_value > 0 Then 'TaxaDoDelivery
                    Linha += 5
                    e.Graphics.DrawString("SUB PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.sub_total_price), FonteNormal, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                    Linha += FonteTitulo.Height + 2
                    e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)

                    Linha += 5
                    e.Graphics.DrawString("Taxa de Entrega:", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString("+" + FormatCurrency(Pagamento.tax_value), FonteRodape, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                    Linha += FonteNormal.Height
                    e.Graphics.DrawLine(CanetaDaImpressora, LarguraDoPreco, Linha, Bobina, Linha)
                    Linha += 5
                    e.Graphics.DrawString("TOTAL PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                    Linha += 20
                Else
                    If TotalDesconto > 0 Then 'TotalDesconto
                        Linha += 5
                        e.Graphics.DrawString("SUB PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                        ' The subtotal is rebuilt as total plus discounts: a total of 25 with
                        ' discounts of 5 shows 30, then -5, then 25.
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price + TotalDesconto), FonteNormal, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += FonteTitulo.Height + 2
                        e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)

                        Linha += 5
                        e.Graphics.DrawString("Descontos:", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString("-" + FormatCurrency(TotalDesconto), FonteRodape, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += FonteNormal.Height
                        e.Graphics.DrawLine(CanetaDaImpressora, LarguraDoPreco, Linha, Bobina, Linha)
                        Linha += 5
                        e.Graphics.DrawString("TOTAL PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += 20
                    Else 'Normal
                        Linha += 5
                        e.Graphics.DrawString("TOTAL PEDIDO:", FonteTitulo, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteTitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += FonteTitulo.Height + 2
                        e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
                        Linha += 5
                    End If
                End If
            Else
                ' With no payment data the order's own total is printed.
                Linha += 5
                e.Graphics.DrawString("TOTAL PEDIDO:", FonteTitulo, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(FormatCurrency(Pedido.total_price), FonteTitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                Linha += FonteTitulo.Height + 2
                e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
            End If
            Linha += 10
            If Not IsNothing(Pagamento) Then
                ' CASH, CARD and CARD_PHONE get their own labels, and any other code is printed
                ' under the cash label. Every branch shows total_price.
                Select Case Pagamento.payment
                    Case "CASH"
                        e.Graphics.DrawString("DINHEIRO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += 20
                    Case "CARD"
                        e.Graphics.DrawString("CARTAO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += 20
                    Case "CARD_PHONE"
                        e.Graphics.DrawString("TICKET:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += 20
                    Case Else
                        e.Graphics.DrawString("DINHEIRO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                        e.Graphics.DrawString(FormatCurrency(Pagamento.total_price), FonteSubtitulo, Brushes.Black, LarguraDoPreco, Linha, New StringFormat)
                        Linha += 20
                End Select
            End If
            If Not String.IsNullOrWhiteSpace(Informacao) Then
                ' A payment code is already printed under its label above, so only the instructions
                ' follow it; any other payment text is printed as it is.
                If {"CASH", "CARD", "CARD_PHONE"}.Contains(Pagamento.payment) Then Informacao = Pagamento.instructions
                AddRectLinhaInteira(e, Informacao, FonteNormal, 5, Linha, StringAlignment.Near, False)
            End If
            Linha += 20
            ' The footer text sits 20 units below the last payment content.
            e.Graphics.DrawString("DorleRel", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + " " & ex.GetBaseException().ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Falha :/")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Pens, position and fonts are recreated at the top of every page, so each copy starts at the
    ''' top with fresh state, and the pens and fonts are released at its end.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        CanetaDaImpressora = New Pen(Color.Black, 1)
        CanetaMarcatexto = New Pen(Color.Black, 1)
        Linha = 5
        LinhaAtual = 0
        ' Fonts must exist before the header, because every section draws with them.
        IniciarFontes()
        ImprimirCabecalho(e)
        e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
        ImprimirDadosCliente(e)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)
        ' Must run before ImprimirPagamento, which reads the TotalDesconto this call rebuilds.
        ImprimirProdutos(e)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)
        ImprimirPagamento(e)
        For Each Objeto As IDisposable In {FonteNegrito, FonteTitulo, FonteSubtitulo, FonteRodape, FonteNormal, FonteSublinhada, CanetaDaImpressora, CanetaMarcatexto}
            Objeto.Dispose()
        Next
        ' Ends the job after this single page, which is why Cupom sizes the page tall enough for
        ' the whole ticket.
        e.HasMorePages = False
    End Sub
End Class
