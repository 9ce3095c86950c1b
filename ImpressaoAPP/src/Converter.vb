''' <summary>
''' Replaces each pizza item, recognised by SABORES in its observations, with parts parsed from
''' those observation lines: one per flavour, one per border or add-on, and the observation text set
''' on the last part. All parts of one pizza share a codigo_ref that the printing code uses to group
''' them; other items pass through with isPizza cleared. The helpers append to one parts list in
''' line order.
''' </summary>
Public Class Converter

    ''' <summary>
    ''' Reference for the pizza being parsed, set before getProdutoPizza so every helper stamps it
    ''' on its parts.
    ''' </summary>
    Dim codigoRef As Integer
    ''' <summary>
    ''' Grows across calls, so a second call on one instance also returns every earlier result.
    ''' </summary>
    Private ReadOnly ListaItensVenda As New List(Of GenericItem)

    Public Function GetProdutoVendidos(ByVal ListaProdutosVendidos As List(Of GenericItem)) As List(Of GenericItem)
        Try
            For Each item As GenericItem In ListaProdutosVendidos
                ' Matches SABORES in any case; observations that are Nothing throw here, and the
                ' catch then returns Nothing for the whole list.
                If item.item_pedido_observacoes.ToUpper.Contains("SABORES") Then
                    codigoRef = GetCodigoRef()
                    Dim Lista = getProdutoPizza(item)
                    If Not IsNothing(Lista) Then
                        ListaItensVenda.AddRange(Lista)
                    End If
                Else
                    item.isPizza = False
                    ListaItensVenda.Add(item)
                End If
                item.impresso = False
            Next

            Return ListaItensVenda
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function GetCodigoRef() As Long
        Try
            If ListaItensVenda.Count = 0 Then
                Return 1
            Else
                ' Items without a reference count as 0, so the first pizza gets 1 and one after a
                ' pizza with reference 1 gets 2.
                Return (ListaItensVenda.Max(Function(x) x.codigo_ref.GetValueOrDefault) + 1)
            End If
        Catch ex As Exception
            Return 1
        End Try
    End Function

    Private Sub getSaboresPizza(Sabores As String, tamanhoAtual As String, vTotal As Decimal,
                                ByRef pizzaParts As List(Of GenericItem))
        Sabores = Trim(Sabores.Replace("*Sabores*:", "").Replace(".", ""))
        ' Pieces after a comma keep their leading space: "Atum, Milho" yields "Atum" and " Milho".
        Dim ListaSabores() As String = Sabores.Trim.Split(","c)
        Dim countLote = ListaSabores.Count
        Dim Diferenca As Decimal
        If countLote = 1 Then
            pizzaParts.Add(New GenericItem() With {.Tamanho = tamanhoAtual,
                                                  .item_pedido_qtd = New Decimal(1 / countLote),
                                                  .item_pedido_observacoes = "",
                                                  .item_pedido_valor_unitario = vTotal,
                                                  .isAdicional = False,
                                                  .isPizza = True,
                                                  .codigo_ref = codigoRef,
                                                  .item_pedido_descricao = ListaSabores(0)})
        Else
            Dim divisao As Decimal = Math.Round(vTotal / countLote, 2)
            ' Diferenca is what the rounded shares miss: 10 over 3 rounds to 3.33, so 10 - 9.99
            ' leaves 0.01.
            Diferenca = vTotal - divisao * countLote
            For Each sabor As String In ListaSabores

                ' 1 / countLote is floating division, so three flavours each get a quantity near
                ' 0.333.
                pizzaParts.Add(New GenericItem() With {.Tamanho = tamanhoAtual,
                                                .item_pedido_qtd = New Decimal(1 / countLote),
                                                .item_pedido_observacoes = "",
                                                  .item_pedido_valor_unitario = vTotal - Diferenca,
                                                .isAdicional = False,
                                                .isPizza = True,
                                                .codigo_ref = codigoRef,
                                                .item_pedido_descricao = sabor})
                ' Zeroing after the first pass takes Diferenca off only the first flavour's unit
                ' value; the rest carry vTotal.
                If Diferenca <> 0 Then
                    Diferenca = 0
                End If
            Next
        End If
    End Sub

    Private Sub getAdicionaisPizza(AddDesc As String, ByRef pizzaParts As List(Of GenericItem))
        AddDesc = Trim(AddDesc.Replace("*Borda*:", "").Replace("*Adicional*:", ""))
        Dim arrAdicionais As String() = AddDesc.Split(","c)
        For Each Adicional As String In arrAdicionais
            ' Fragments of five characters or fewer, such as blanks from trailing commas, are
            ' dropped.
            If Adicional.Length > 5 Then
                pizzaParts.Add(New GenericItem() With {.Tamanho = "-",
                                          .item_pedido_qtd = 1,
                                          .item_pedido_observacoes = "",
                                          .item_pedido_valor_unitario = 0,
                                          .isAdicional = True,
                                          .codigo_ref = codigoRef,
                                         .item_pedido_descricao = Adicional})
            End If
        Next

    End Sub

    Private Sub getObservacaoPizza(observacoes As String, ByRef pizzaParts As List(Of GenericItem))
        observacoes = Trim(observacoes.Replace("*Observações:*", "").Replace("** PIZZA FRACIONADA **", ""))
        ' Last throws when no flavour or add-on line came first, ending the conversion with
        ' Nothing; after add-on lines the text lands on an add-on.
        pizzaParts.Last.item_pedido_observacoes = observacoes
    End Sub

    Private Function getProdutoPizza(itemSoltanex As GenericItem) As List(Of GenericItem)
        Dim pizzaParts As New List(Of GenericItem)
        Dim NewLine As String = itemSoltanex.item_pedido_observacoes
        ' CRLF is tested before CR so each pair becomes one bar rather than a bar and a stray line
        ' feed.
        If NewLine.Contains("" & vbCrLf) Then
            NewLine = NewLine.Replace("" & vbCrLf, "|")
        ElseIf NewLine.Contains("" & vbCr) Then
            NewLine = NewLine.Replace("" & vbCr, "|")
        Else
            NewLine = NewLine.Replace("" & vbLf, "|")
        End If

        Dim TipoPizza = itemSoltanex.item_pedido_descricao
        Dim descricoes = NewLine.Trim.Split("|"c)
        ' Segments without one of the three prefixes are skipped.
        For Each descricao In descricoes
            If descricao.Trim.StartsWith("*Sabores*:") Then
                getSaboresPizza(descricao, TipoPizza, itemSoltanex.total, pizzaParts)
            End If

            If (descricao.Trim.StartsWith("*Borda*:")) Or (descricao.Trim.StartsWith("*Adicional*:")) Then
                getAdicionaisPizza(descricao, pizzaParts)
            End If

            If descricao.Trim.StartsWith("*Observações:*") Then
                getObservacaoPizza(descricao, pizzaParts)
            End If

        Next
        Return pizzaParts
    End Function
End Class
