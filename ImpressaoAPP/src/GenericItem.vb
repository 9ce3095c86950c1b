''' <summary>
''' Holds one order line and derives its total from the unit price plus the surcharge minus the
''' discount, multiplied by the quantity. The getters for the surcharge, discount and unit price
''' turn a negative stored value into zero, while their setters keep whatever is assigned.
''' </summary>
Public Class GenericItem
    Public Property item_pedido_id As String
    Public Property item_pedido_id_pedido As String
    Public Property item_pedido_id_produto As String
    Public Property item_pedido_descricao As String
    Public Property item_pedido_qtd As Decimal
    Private acrescimo As Decimal
    Public Property item_pedido_acrescimo As Decimal
        Get
            ' A negative surcharge reads back as 0, so it can never lower the total.
            If acrescimo > 0 Then
                Return acrescimo
            End If
            Return 0
        End Get
        Set(value As Decimal)
            acrescimo = value
        End Set
    End Property
    Private desconto As Decimal
    Public Property item_pedido_desconto As Decimal
        Get
            ' Clamped like the surcharge, so a negative discount reads as 0 and cannot raise the
            ' total.
            If desconto > 0 Then
                Return desconto
            End If
            Return 0
        End Get
        Set(value As Decimal)
            desconto = value
        End Set
    End Property
    Private valorunitario As Decimal
    Public Property item_pedido_valor_unitario As Decimal
        Get
            If valorunitario > 0 Then
                Return valorunitario
            End If
            Return 0
        End Get
        Set(value As Decimal)
            valorunitario = value
        End Set
    End Property
    Public Property item_pedido_observacoes As String
    Public ReadOnly Property total As Decimal
        Get
            ' Example: unit 10, surcharge 2, discount 1, quantity 3 gives (10 + 2 - 1) * 3 = 33.
            ' Quantity is not clamped, and a discount above price plus surcharge still yields a
            ' negative total.
            Return (item_pedido_valor_unitario + item_pedido_acrescimo - item_pedido_desconto) * item_pedido_qtd
        End Get
    End Property
    Public Property Tamanho As String
    Public Property impresso As Boolean
    Public Property isAdicional As Boolean
    Public Property isPizza As Boolean
    Public Property codigo_ref As Integer?
End Class
