''' <summary>
''' Adds nothing to GenericPedido; it gives Soltanex responses their own type for deserialising.
''' </summary>
Public Class SoltanexPedido
    Inherits GenericPedido


End Class
