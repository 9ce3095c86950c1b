' Prints a non-fiscal order receipt for app orders on thermal roll printers. Cupom checks the
' order and item list, sizes one tall custom page from the roll width and item count, then calls
' Print for each configured printer name that matches an installed printer. Each Print raises
' pdRelatorios_PrintPage, which resets the inherited drawing state (Linha, pens, fonts) and draws
' header, customer, items and payment in that order. Every section moves the shared Linha cursor
' down, so the sections must run in sequence. Section errors are logged and rethrown, so Cupom's
' handler reports them.
Imports System.Drawing
Imports System.Drawing.Printing

Public Class ImprimirGenericApp
    Inherits BaseImpressao

    ''' <summary>
    ''' Only read in this class, where it picks the discount layout in ImprimirPagamento; a frete
    ''' above zero takes precedence over it.
    ''' </summary>
    Private TotalDesconto As Decimal
    ''' <summary>
    ''' Lazy, so the logger is built only when the first error is reported.
    ''' </summary>
    Private ReadOnly Log As New Lazy(Of Log)

#Region "Propriedades"
    Public Property Pedido As GenericPedido
    Public Property ListaItens As List(Of GenericItem)
    ''' <summary>
    ''' Copies per matching printer; zero or less prints nothing, because the loop 0 To Vias - 1 is
    ''' then empty.
    ''' </summary>
    Public Property Vias As Short
    ''' <summary>
    ''' Cupom reads both index 0 and index 1, so the array needs at least two entries; with fewer,
    ''' the IndexOutOfRangeException falls to the general catch and is logged.
    ''' </summary>
    Public Property NomeImpressora As String()
    ''' <summary>
    ''' Base size for every font in IniciarFontes; the footer font uses TamanhoFonte - 2, and Font
    ''' rejects sizes of zero or less, so values below 3 make the font setup throw.
    ''' </summary>
    Public Property TamanhoFonte As Short
    Public Property TamanhoBobina As Short
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Nothing is printed if the order or item list is missing or no default printer exists; each
    ''' case shows a message and returns.
    ''' </summary>
    Public Sub Cupom(Optional VisualizaCupom As Boolean = False)
        Dim printerName As String = ""
        Dim impr As PrintDocument
        Try

            If IsNothing(Pedido) Then
                MsgBox("Não foi possivel carregar o pedido a ser impresso." & vbCrLf & "Entre em contato com o suporte tecnico!")
                Exit Sub
            End If

            If IsNothing(ListaItens) Then
                MsgBox("Não foi possivel Listar os produtos a ser impresso." & vbCrLf & "Entre em contato com o suporte tecnico!")
                Exit Sub
            End If

            impr = New PrintDocument

            ' A new PrintDocument starts on the system default printer, so an empty name here
            ' means no default is set.
            printerName = impr.PrinterSettings.PrinterName
            AddHandler impr.PrintPage, AddressOf Me.pdRelatorios_PrintPage


            If String.IsNullOrWhiteSpace(printerName) Then
                MsgBox("Impressão padrão não selecionada", MsgBoxStyle.Information, "Impressoras")
                Exit Sub
            End If

            'VALOR DA BOBINA | 3.77 = 95ml
            Bobina = Math.Round(TamanhoBobina * 3.77, 0)
            ' PaperSize takes hundredths of an inch. With TamanhoBobina 80, Bobina = 302 and the
            ' width is 322; with 10 items the height is 2000 + 200 = 2200. The page grows 20 units
            ' per item because PrintPage always draws a single page.
            impr.DefaultPageSettings.PaperSize =
                New Drawing.Printing.PaperSize("personal", Bobina + 20, 2000 + 20 * ListaItens.Count)

            impr.PrinterSettings.PrinterName = printerName


            ' Each configured name is compared with each installed printer, so a name that is not
            ' installed is skipped silently. If both entries hold the same name, that printer gets
            ' twice Vias copies.
            For Each impressoraInstalada As String In ImpressorasInstaladas()
                If NomeImpressora(0) = impressoraInstalada Then
                    impr.PrinterSettings.PrinterName = NomeImpressora(0)
                    For i As Integer = 0 To Vias - 1
                        impr.Print()
                    Next
                End If

                If NomeImpressora(1) = impressoraInstalada Then
                    impr.PrinterSettings.PrinterName = NomeImpressora(1)
                    For i As Integer = 0 To Vias - 1
                        impr.Print()
                    Next
                End If

            Next

        Catch ex As InvalidPrinterException
            MsgBox("IMPRESSORA NÃO CADASTRADA", MsgBoxStyle.Information, "IMPRESSORAS")
            Exit Sub
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
            Exit Sub
        End Try
    End Sub

    Private Sub IniciarFontes()

        Try
            FonteNegrito = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            ' The title font is one point larger than the base; the others use the base size,
            ' except the footer at two points smaller.
            FonteTitulo = New Font("Arial", TamanhoFonte + 1, Drawing.FontStyle.Bold)
            FonteSubtitulo = New Font("Arial", TamanhoFonte, Drawing.FontStyle.Bold)
            FonteRodape = New Font("Arial", TamanhoFonte - 2)
            FonteNormal = New Font("Arial", TamanhoFonte)
            FonteSublinhada = New Font("Arial", TamanhoFonte, Drawing.FontStyle.Underline)
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
            Throw
        End Try
    End Sub

    Private Sub ImprimirCabecalho(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try

            e.Graphics.DrawString("════╗ CUPOM NÃO FISCAL ╔════", FonteSubtitulo, Brushes.Black, 10, Linha,
                                   New StringFormat)
            ' Advances by the title font height, not the subtitle font it just drew with, leaving
            ' a slightly larger gap.
            Linha += FonteTitulo.Height + 5
            ' Now is converted to text with the current culture's date and time format.
            e.Graphics.DrawString(Now, FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
            Linha += 20.0F
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
            Throw
        End Try
    End Sub

    Private Sub ImprimirDadosCliente(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try


            Dim END1 As String = Pedido.endereco_rua
            Dim EntregaRetira As String
            Linha += 10.0F
            e.Graphics.DrawString("PEDIDO: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            ' The order number's X position scales with font size: with TamanhoFonte 8 the title
            ' font is 9, giving 9 * 6 + 8 = 62.
            e.Graphics.DrawString(Pedido.id.ToString, FonteTitulo, Brushes.Black, FonteTitulo.Size * 6 + 8, Linha,
                                   New StringFormat)
            ' A blank or missing street means a pickup order; any other value marks it as
            ' delivery.
            If String.IsNullOrWhiteSpace(END1) Then
                EntregaRetira = "Retira"
            Else
                EntregaRetira = "Entrega"
            End If
            ' With base font 8, 8 * 16 + 4 = 132, the same right-hand column ImprimirPagamento
            ' uses for amounts.
            e.Graphics.DrawString(EntregaRetira, FonteNormal, Brushes.Black, FonteNormal.Size * 16 + 4, Linha,
                                   New StringFormat)
            Linha += FonteNegrito.Height + 5

            e.Graphics.DrawString("NOME: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Pedido.nome, FonteNormal, Brushes.Black, FonteNormal.Size * 5 + 5, Linha, New StringFormat)
            Linha += FonteNegrito.Height + 5

            ' The address block prints only for delivery and only when the street has more than
            ' two characters, so a two-letter street prints no address lines.
            If EntregaRetira.Equals("Entrega") AndAlso END1.Length > 2 Then
                e.Graphics.DrawString("END: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                ' No Linha increment follows this call, so the number row's position depends on
                ' what AddRectLinhaInteira does with Linha.
                AddRectLinhaInteira(e, END1, FonteNormal, FonteNormal.Size * 4 + 6, Linha, StringAlignment.Near, False)

                e.Graphics.DrawString("Nº: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(Pedido.endereco_numero, FonteNormal, Brushes.Black, FonteNormal.Size * 5 + 5, Linha, New StringFormat)
                Linha += FonteNegrito.Height + 5

                e.Graphics.DrawString("BAIRRO: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(Pedido.endereco_bairro, FonteNormal, Brushes.Black, FonteNormal.Size * 9 + 1, Linha,
                                       New StringFormat)
                Linha += FonteNegrito.Height + 5

                ' The complement and reference lines need a non-null value longer than two
                ' characters; for example "AP" is skipped.
                If Not IsNothing(Pedido.endereco_complemento) AndAlso Pedido.endereco_complemento.Length > 2 Then
                    e.Graphics.DrawString("COMP: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(Pedido.endereco_complemento, FonteNormal, Brushes.Black, FonteNormal.Size * 9 + 1,
                                           Linha, New StringFormat)
                    Linha += FonteNegrito.Height + 5

                End If
                If Not IsNothing(Pedido.endereco_referencia) AndAlso Pedido.endereco_referencia.Length > 2 Then
                    e.Graphics.DrawString("REFE: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(Pedido.endereco_referencia, FonteNormal, Brushes.Black, FonteNormal.Size * 9 + 1,
                                           Linha, New StringFormat)
                    Linha += FonteNegrito.Height + 5

                End If

            End If

            e.Graphics.DrawString("TELEFONE: ", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
            e.Graphics.DrawString(Pedido.whatsapp, FonteNormal, Brushes.Black, FonteNormal.Size * 9 + 1, Linha, New StringFormat)
            Linha += 20.0F

        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
            Throw
        End Try
    End Sub

    Private Sub ImprimirProdutos(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try

            ' The inherited item routine reads the list from _ListaGenericItens, so the list must
            ' be assigned before it is called.
            _ListaGenericItens = ListaItens
            ImprimirGenericItens(e)

        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
            Throw
        End Try
    End Sub

    Private Sub ImprimirPagamento(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Cartao As String = ""
        ' The Single result is narrowed to Short, which rounds it; with base font 8 this gives
        ' 132.
        Dim Coluna As Short = FonteNormal.Size * 16 + 4
        Try
            ' Three layouts: with delivery fee, the subtotal, fee and total; with a discount, the
            ' subtotal, discount and total; otherwise only the total in title font.
            If Pedido.v_frete > 0 Then
                Linha += 5
                e.Graphics.DrawString("SUB PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido), FonteNormal, Brushes.Black, Coluna, Linha,
                                           New StringFormat)
                Linha += FonteTitulo.Height + 2
                e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)

                Linha += 5
                e.Graphics.DrawString("Taxa de Entrega:", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString("+" & FormatCurrency(Pedido.v_frete), FonteRodape, Brushes.Black, Coluna, Linha,
                                           New StringFormat)
                Linha += FonteNormal.Height
                e.Graphics.DrawLine(CanetaDaImpressora, Coluna, Linha, Bobina, Linha)


                Linha += 5
                e.Graphics.DrawString("TOTAL PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                ' Total is order value plus delivery fee; 50.00 + 7.00 prints as 57.00 in the
                ' current culture's currency format.
                e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                Linha += 20.0F

            ElseIf TotalDesconto > 0 Then
                Linha += 5
                e.Graphics.DrawString("SUB PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + TotalDesconto), FonteNormal, Brushes.Black, Coluna, Linha,
                                           New StringFormat)
                Linha += FonteTitulo.Height + 2
                e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)

                Linha += 5
                e.Graphics.DrawString("Descontos:", FonteRodape, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString("-" & FormatCurrency(TotalDesconto), FonteRodape, Brushes.Black, Coluna, Linha,
                                           New StringFormat)
                Linha += FonteNormal.Height
                e.Graphics.DrawLine(CanetaDaImpressora, Coluna, Linha, Bobina, Linha)


                Linha += 5
                e.Graphics.DrawString("TOTAL PEDIDO:", FonteSubtitulo, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                Linha += 20.0F
            Else
                Linha += 5
                e.Graphics.DrawString("TOTAL PEDIDO:", FonteTitulo, Brushes.Black, 5, Linha, New StringFormat)
                e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteTitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                Linha += FonteTitulo.Height + 2
                e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
                Linha += 5
            End If

            Linha += 10


            ' Maps the payment code to a label. Codes 1 and any unlisted value (0, 8, 9, above 10)
            ' both print "DINHEIRO"; each branch shows the same order-plus-fee amount and advances
            ' 20.
            Select Case Pedido.forma_pagamento
                Case 1
                    e.Graphics.DrawString("DINHEIRO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha, New StringFormat)
                    Linha += 20.0F

                Case 2
                    e.Graphics.DrawString("CARTAO (Entrega)", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha, New StringFormat)
                    Linha += 20.0F

                Case 3
                    e.Graphics.DrawString("CARTAO (Online)", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha, New StringFormat)
                    Linha += 20.0F

                Case 4
                    e.Graphics.DrawString("TICKET:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                    Linha += 20.0F

                Case 5
                    e.Graphics.DrawString("OUTROS:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                    Linha += 20.0F

                Case 6
                    e.Graphics.DrawString("PIX (Entrega):", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha, New StringFormat)
                    Linha += 20.0F

                Case 7
                    e.Graphics.DrawString("PIX (Online):", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                    Linha += 20.0F

                Case 10
                    e.Graphics.DrawString("Pago Online:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                    Linha += 20.0F

                Case Else
                    e.Graphics.DrawString("DINHEIRO:", FonteNegrito, Brushes.Black, 5, Linha, New StringFormat)
                    e.Graphics.DrawString(FormatCurrency(Pedido.v_pedido + Pedido.v_frete), FonteSubtitulo, Brushes.Black, Coluna,
                                           Linha,
                                           New StringFormat)
                    Linha += 20.0F
            End Select


            ' Only strips the CASH and CARD markers when Cartao holds text; it starts empty in
            ' this method.
            If Not String.IsNullOrWhiteSpace(Cartao) Then
                Cartao = Cartao.Replace("CASH", "").Replace("CARD", "")
                AddRectLinhaInteira(e, Cartao, FonteNormal, 5, Linha, StringAlignment.Near, False)
            End If


            Linha += 20
            ' The footer echoes the app's free-text payment information; a null value formats as
            ' an empty string after the prefix.
            Dim Rodape As String = String.Format("[App] : {0}", Pedido.forma_pagamento_informacao)
            e.Graphics.DrawString(Rodape, FonteRodape, Brushes.Black, 5, Linha, New StringFormat)

            Linha += 30.0F
            e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)


        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs once for each Print call, so every copy and every printer starts from a fresh cursor,
    ''' pens and fonts.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        CanetaDaImpressora = New Pen(Color.Black, 1)
        CanetaMarcatexto = New Pen(Color.Black, 1)
        ' Linha is the shared vertical cursor; each section draws at it and moves it down, so
        ' sections must run in this order.
        Linha = 5.0F
        LinhaAtual = 0

        ' Fonts are rebuilt for each page and must exist before any section draws.
        IniciarFontes()

        ImprimirCabecalho(e)
        ' The separators use the Linha value each section leaves behind, so they fall right under
        ' that section.
        e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)

        ImprimirDadosCliente(e)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)

        ImprimirProdutos(e)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)

        ImprimirPagamento(e)
        ' Releases the fonts and pens made above for this page; the next PrintPage creates new
        ' ones.
        LiberarFontesECanetas()
        ' Always a single page, which is why Cupom sizes the paper height from the item count.
        e.HasMorePages = False


    End Sub

#End Region

End Class
