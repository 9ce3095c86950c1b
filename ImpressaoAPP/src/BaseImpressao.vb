Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
''' Shared drawing state for one receipt. Linha is the running vertical position and every draw call
''' advances it. Bobina is the printable width, and x offsets are subtracted from it. Fonts and
''' Bobina must be set before any drawing.
''' </summary>
Public Class BaseImpressao
    Public FonteNegrito As Font
    Public FonteTitulo As Font
    Public FonteSubtitulo As Font
    Public FonteRodape As Font
    Public FonteNormal As Font
    Public FonteSublinhada As Font
    Public CanetaDaImpressora As Pen
    Public CanetaMarcatexto As Pen
    Public _ListaGenericItens As List(Of GenericItem)

    Public Bobina As Integer
    Public Linha As Single
    Public LinhaAtual As Single

    Public Erro As String

    ''' <summary>
    ''' Releases the fonts and pens that a page created; the next page creates its own.
    ''' </summary>
    Public Sub LiberarFontesECanetas()
        For Each Objeto As IDisposable In {FonteNegrito, FonteTitulo, FonteSubtitulo, FonteRodape, FonteNormal, FonteSublinhada, CanetaDaImpressora, CanetaMarcatexto}
            Objeto.Dispose()
        Next
    End Sub

    Public Function ImpressorasInstaladas() As List(Of String)
        Dim Impressoras As PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters
        Dim ListaImpressora As List(Of String) = New List(Of String)
        For Each Impressora As String In Impressoras
            ListaImpressora.Add(Impressora)
        Next
        Return ListaImpressora
    End Function

    Public Sub AddRectLinhaInteira(ByRef e As System.Drawing.Printing.PrintPageEventArgs,
                                   Texto As String,
                                   fonte As Font,
                                   x As Integer,
                                   ByRef linha As Single,
                                   alinhamento As StringAlignment,
                                   Optional VisualizarDebug As Boolean = False)

        ' Verifica se o texto a ser impresso não é vazio ou nulo. Se for, adiciona um espaçamento e sai do método.
        If String.IsNullOrWhiteSpace(Texto) Then
            ' Blank text still advances one line plus a 5-unit gap, so empty fields keep their
            ' spacing.
            linha += fonte.Height + 5
            Exit Sub
        End If

        ' Calcula o tamanho do texto usando a fonte fornecida.
        Dim textSize = System.Windows.Forms.TextRenderer.MeasureText(Texto, fonte)

        ' Define o tamanho do retângulo em que o texto será impresso.
        Dim SizeRect As New SizeF(Bobina - x, fonte.Height)

        ' Calcula quantas linhas serão necessárias para imprimir o texto inteiro, considerando as quebras automáticas.
        Dim qtdLinhas = CInt(Math.Ceiling(textSize.Width / SizeRect.Width))
        ' Rounded up, so any part of a line counts as a whole line. Example: 350 px of text in 270 px
        ' gives 1.3, so 2 lines; the box is 3 font heights tall and linha moves 2 heights plus 5.
        If qtdLinhas < 1 Then qtdLinhas = 1 ' Garante que haja pelo menos uma linha.

        ' Define a área retangular em que o texto será impresso.
        Dim Rect As New RectangleF(x, linha, SizeRect.Width, fonte.Height + (fonte.Height * qtdLinhas))

        ' Define o alinhamento do texto dentro do retângulo.
        Dim stfImp As StringFormat = New StringFormat()
        stfImp.Alignment = alinhamento
        ' The text keeps to the top of the box, whose spare font height is not part of the advance
        ' below.
        stfImp.LineAlignment = StringAlignment.Near
        ' The box wraps the text without clipping it: libgdiplus clips print text by a misplaced box.
        stfImp.FormatFlags = StringFormatFlags.NoClip

        ' Desenha o texto dentro do retângulo.
        e.Graphics.DrawString(Texto, fonte, Brushes.Black, Rect, stfImp)
        stfImp.Dispose()

        ' Ajusta a posição vertical da próxima linha após a impressão do texto.
        linha += (fonte.Height * qtdLinhas) + 5

        ' Se a visualização de depuração estiver ativada, desenha o retângulo ao redor do texto.
        If VisualizarDebug Then
            e.Graphics.DrawRectangle(New Pen(Color.Blue, 3), Rectangle.Round(Rect))
        End If
    End Sub

    ''' <summary>
    ''' "Método para desenhar o texto na impressora"
    ''' </summary>
    Public Sub DrawText(ByRef e As System.Drawing.Printing.PrintPageEventArgs,
                                Texto As String,
                                fonte As Font,
                                inicioImpressao As Integer,
                                ByRef linha As Single,
                                alinhamento As StringAlignment)
        If String.IsNullOrWhiteSpace(Texto) Then
            linha += fonte.Height + 5
            Exit Sub
        End If

        Dim textflags = System.Windows.Forms.TextFormatFlags.WordBreak
        ' Measured with word wrap at the width left after the start offset; the height grows to
        ' fit all wrapped lines.
        Dim textSize = System.Windows.Forms.TextRenderer.MeasureText(Texto, fonte, New Size(Bobina - inicioImpressao, fonte.Height), textflags)

        ' The box is the measured size, not the full width, so Center or Far align within the
        ' text's own width.
        Dim Rect As New RectangleF(inicioImpressao, linha, textSize.Width, textSize.Height)
        Dim stfImp As StringFormat = New StringFormat()
        stfImp.Alignment = alinhamento
        stfImp.LineAlignment = alinhamento
        stfImp.FormatFlags = StringFormatFlags.NoClip
        e.Graphics.DrawString(Texto, fonte, Brushes.Black, Rect, stfImp)
        stfImp.Dispose()
        ' Advances by the measured height only, with no 5-unit gap, unlike the blank case.
        linha += Rect.Height
    End Sub

    ''' <summary>
    ''' Método para imprimir itens genéricos em um pedido
    ''' </summary>
    ''' <param name="e">Objeto que contém informações sobre a página a ser impressa</param>
    Public Sub ImprimirGenericItens(e As PrintPageEventArgs)
        ' Conversion must run once per list. Most flavour lines it produces have empty notes, so a
        ' second pass would mark them isPizza False and reset impresso. If conversion fails, the
        ' list becomes Nothing and only the closing gap is applied.
        Try
            ' Converter os itens genéricos
            _ListaGenericItens = New Converter().GetProdutoVendidos(_ListaGenericItens)
            ' Verifica se a lista de itens genéricos não é nula e contém itens
            If Not IsNothing(_ListaGenericItens) AndAlso _ListaGenericItens.Count > 0 Then
                ' Itera sobre cada item na lista de itens genéricos
                For Each item As GenericItem In _ListaGenericItens
                    ' Verifica se o item ainda não foi impresso
                    If Not item.impresso Then
                        ' Verifica o tipo do item e chama o método de impressão apropriado
                        If item.isAdicional Then
                            ' Reached only for add-ons not already printed under an earlier parent
                            ' line.
                            ImprimirAdicional(item, e)
                        ElseIf item.isPizza Then
                            ' Prints the whole flavour group at once and marks every flavour
                            ' printed, so the later flavours of the same pizza are skipped here.
                            ImprimirPizza(item, e)
                        Else
                            ImprimirItem(item, e)
                            Linha += 10
                        End If
                    End If

                Next
            End If

            ' Ajusta o valor da linha para adicionar um espaço entre as seções do pedido
            Linha += 20
        Catch ex As Exception
            Erro = "Erro ao imprimir itens"
            ' The message stays in Erro and the exception still propagates, so the page may be
            ' left partly drawn.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Quantities print with up to three decimals, so 0.5 prints as 0,5 and 2 as 2. The size is
    ''' hidden when it is Nothing or starts with "-"; an empty size still prints as empty brackets.
    ''' </summary>
    Private Sub ImprimirItem(item As GenericItem, e As PrintPageEventArgs)
        ' Ajusta a linha antes de imprimir o item
        Linha += 10

        ' Inicializa uma StringBuilder para construir a descrição do item
        Dim LinhaItem As New System.Text.StringBuilder()

        ' Adiciona a quantidade e descrição do item à linha
        LinhaItem.Append(String.Format("{0:0.###} ● {1}", item.item_pedido_qtd, item.item_pedido_descricao))

        ' Adiciona o tamanho do produto à linha, se disponível e se não estiver vazio
        If Not IsNothing(item.Tamanho) AndAlso Left(item.Tamanho, 1) <> "-" Then
            LinhaItem.Append(String.Format(" [{0}]  ", item.Tamanho))
        End If

        ' Desenha o texto da linha do item na impressora
        DrawText(e, LinhaItem.ToString(), FonteNegrito, 5, Linha, StringAlignment.Near)

        ' Marca o item como impresso
        item.impresso = True

        ' Desenha os valores unitário e total do item na impressora
        DrawText(e, String.Format("{0:0.###} x {1} = {2}", item.item_pedido_qtd,
                                    FormatNumber(item.item_pedido_valor_unitario, 2),
                                    FormatNumber(item.total, 2)), FonteRodape, 15, Linha, StringAlignment.Near)

        ' Verifica se o item possui adicionais e os imprime, se houverem
        If Not IsNothing(item.codigo_ref) Then
            ' Se houver itens adicionais (codigo_ref não nulo), imprime cada um deles abaixo do item original
            Dim ItensRefCode = _ListaGenericItens.Where(Function(x) x.codigo_ref.GetValueOrDefault = item.codigo_ref AndAlso x.isAdicional = True).ToList
            Linha += 5
            For Each itemREF In ItensRefCode
                ImprimirAdicional(itemREF, e)
            Next
        End If

        ' Verifica se o item possui observações e as imprime, se houverem
        If Not String.IsNullOrEmpty(item?.item_pedido_observacoes) AndAlso item.item_pedido_observacoes.Length > 2 Then
            ' Asterisks are stripped before printing; notes of two characters or fewer are skipped
            ' entirely.
            Dim myObs = item.item_pedido_observacoes.Replace("*", "")
            ' Se houver observações, imprime-as abaixo do item
            DrawText(e, myObs, FonteSublinhada, 15, Linha, StringAlignment.Near)
        End If
    End Sub

    ''' <summary>
    ''' Marks the add-on printed so the main loop does not print it again; its total appears in
    ''' parentheses.
    ''' </summary>
    Private Sub ImprimirAdicional(item As GenericItem, e As PrintPageEventArgs)
        ' Inicializa uma variável para construir a descrição do adicional
        Dim LinhaItem As String

        ' Constrói a descrição do adicional com a quantidade e descrição do item
        LinhaItem = String.Format("      → {0} ● {1}", Convert.ToInt32(item.item_pedido_qtd), item.item_pedido_descricao)

        ' Adiciona o total do item à descrição do adicional
        LinhaItem = LinhaItem & String.Format(" ({0})", FormatNumber(item.total, 2))

        ' Marca o item como impresso
        item.impresso = True

        ' Desenha o texto da descrição do adicional na impressora
        DrawText(e, LinhaItem, FonteNegrito, 15, Linha, StringAlignment.Near)

        ' Se o item tiver observações, imprime uma linha adicional com as observações
        If Not String.IsNullOrEmpty(item?.item_pedido_observacoes) AndAlso item.item_pedido_observacoes.Length > 2 Then
            DrawText(e, String.Format("        {0}", item.item_pedido_observacoes), FonteSublinhada, 15, Linha, StringAlignment.Near)
        End If
    End Sub

    ''' <summary>
    ''' Joins all flavour lines sharing the item's codigo_ref into one "1 ● A / B [size]" line with
    ''' no price line. The size comes from the first flavour the main loop reaches.
    ''' </summary>
    Private Sub ImprimirPizza(item As GenericItem, e As PrintPageEventArgs)
        ' Inicializa variáveis para armazenar informações sobre o tamanho e as observações da pizza
        Dim Tamanho As String

        ' Ajusta a linha e define uma margem para os detalhes da pizza
        Linha += 10
        Dim margem As String = "      "

        ' Inicializa uma string vazia para as observações dos itens
        Dim observacoes As String = String.Empty

        ' Verifica se o item possui sabores (itens de pizza)
        If Not IsNothing(item.codigo_ref) Then
            ' Se houver sabores, filtra os itens de pizza e adicionais com o mesmo código de referência
            Dim ItensRefCodeSabores As List(Of GenericItem) = _ListaGenericItens.Where(Function(x) x.codigo_ref.GetValueOrDefault = item.codigo_ref AndAlso x.isPizza = True).ToList
            Dim ItensRefCodeAdicional As List(Of GenericItem) = _ListaGenericItens.Where(Function(x) x.codigo_ref.GetValueOrDefault = item.codigo_ref AndAlso x.isAdicional = True).ToList

            ' Obtém o tamanho da pizza (meia, 1/3, 1/4)
            Select Case ItensRefCodeSabores.Count
                Case 2 : Tamanho = "Meia"
                Case 3 : Tamanho = "1/3"
                Case 4 : Tamanho = "1/4"
                Case Else : Tamanho = "Inteira"
            End Select

            ' Constrói uma string com a descrição dos sabores da pizza
            Dim SB = New System.Text.StringBuilder
            Dim count As Integer = 0
            For Each SaborItem As GenericItem In ItensRefCodeSabores
                SB.Append(String.Format("{0}", SaborItem.item_pedido_descricao))
                If count < (ItensRefCodeSabores.Count - 1) Then
                    SB.Append(" / ")
                Else
                    If item.Tamanho <> "-" Then
                        SB.Append(String.Format(" [{0}]", item.Tamanho))
                    End If
                End If

                ' Se houver observações nos sabores, constrói uma string com todas elas
                If Not String.IsNullOrWhiteSpace(SaborItem.item_pedido_observacoes) AndAlso Not SaborItem.item_pedido_observacoes.StartsWith("└─") Then
                    ' Flavour notes starting with "└─" are left out; the rest are joined one per
                    ' line.
                    observacoes = observacoes & SaborItem.item_pedido_observacoes & vbCrLf
                End If

                SaborItem.impresso = True
                count += 1
            Next

            ' Ajusta a linha e imprime a descrição dos sabores da pizza
            DrawText(e, String.Format("1 ● {0} ", SB.ToString), FonteNegrito, 5, Linha, StringAlignment.Near)

            ' Imprime a descrição dos adicionais, se houver
            For Each AdicionalItem As GenericItem In ItensRefCodeAdicional
                ImprimirAdicional(AdicionalItem, e)
            Next

            ' Se houver observações, imprime-as abaixo da descrição da pizza
            If Not String.IsNullOrEmpty(observacoes) AndAlso observacoes.Length > 2 Then
                ' Collected flavour notes win; the item's own note is used only when none were
                ' collected.
                DrawText(e, observacoes, FonteSublinhada, 15, Linha, StringAlignment.Near)
            ElseIf Not String.IsNullOrEmpty(item?.item_pedido_observacoes) AndAlso item.item_pedido_observacoes.Length > 2 AndAlso item.item_pedido_observacoes.StartsWith("└─") = False Then
                DrawText(e, item.item_pedido_observacoes, FonteSublinhada, 15, Linha, StringAlignment.Near)
            End If
        Else
            ' Se não houver sabores, monta uma string com a descrição da pizza
            Dim SB = New System.Text.StringBuilder()
            SB.Append(String.Format("{0}", item.item_pedido_descricao))
            If item.Tamanho <> "-" Then
                SB.Append(String.Format(" [{0}]", item.Tamanho))
            End If
            item.impresso = True

            ' Imprime a descrição da pizza
            DrawText(e, String.Format("{0}  ●  {1}", Convert.ToInt32(item.item_pedido_qtd), SB.ToString),
                                      FonteNegrito, 5, Linha, StringAlignment.Near)

            ' The unit price is derived: a total of 60.00 over quantity 2 prints 30.00 as the unit
            ' value.
            DrawText(e, String.Format("{0} x {1} = {2}",
                                        Convert.ToInt32(item.item_pedido_qtd),
                                        FormatNumber(item.total / item.item_pedido_qtd, 2),
                                        FormatNumber(item.total, 2)), FonteRodape,
                                        15, Linha, StringAlignment.Near)
            If Not String.IsNullOrEmpty(item?.item_pedido_observacoes) AndAlso item.item_pedido_observacoes.Length > 2 Then
                DrawText(e, item.item_pedido_observacoes, FonteSublinhada,
                                15, Linha, StringAlignment.Near)
            End If
        End If
        ' Ajusta a linha após a impressão da pizza
        Linha += 2
    End Sub

End Class
