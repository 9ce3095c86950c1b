''' <summary>
''' Holds a single read-write Long ID and has no other members.
''' </summary>
Friend Class PedidoDaLista
    Public Property ID As Long
End Class
