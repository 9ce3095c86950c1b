''' <summary>
''' Holds one order's customer, address, delivery and payment details together with its GenericItem
''' lines in Itens. Itens has no initializer, so it stays Nothing until a list is assigned.
''' </summary>
Public Class GenericPedido
    Public Property id As Integer
    Public Property whatsapp As String
    Public Property data_hora As String
    Public Property comprovante As String
    Public Property status As String
    Public Property nome As String
    Public Property endereco_cep As String
    Public Property endereco_numero As String
    Public Property endereco_bairro As String
    Public Property endereco_rua As String
    Public Property endereco_complemento As String
    Public Property endereco_referencia As String
    Public Property forma_entrega As String
    Public Property forma_pagamento As Integer
    Public Property forma_pagamento_informacao As String

    Private valorPedido As Decimal
    Public Property v_pedido As Decimal
        Get
            ' Returned exactly as assigned, with no clamping to zero.
            Return valorPedido
        End Get
        Set(value As Decimal)
            valorPedido = value
        End Set
    End Property

    Private valorFrete As Decimal
    Public Property v_frete As Decimal?
        Get
            ' Because the backing field is a plain Decimal, this getter never returns Nothing.
            Return valorFrete
        End Get
        Set(value As Decimal?)
            ' Assigning Nothing stores 0, so a missing freight value reads back as 0.
            If IsNothing(value) Then
                valorFrete = 0
            Else
                valorFrete = value
            End If

        End Set
    End Property

    Public Property Itens As List(Of GenericItem)

End Class
