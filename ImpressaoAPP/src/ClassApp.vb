''' <summary>
''' Holds the settings GetConfigApp reads, one property per key; IdRestaurante, TipoApp,
''' ImpressaoSimples and ImprimirPedidoPendente arrive as 0 or False when missing or blank.
''' </summary>
Public Class ClassApp
    Property Ativo As Boolean
    Property Token As String
    Property App As String
    Property AutoImprimir As Boolean
    Property Notify As Boolean
    Property Impressora As String
    Property Impressora2 As String
    Property Vias As Short
    Property TamanhoFonte As Short
    Property TamanhoBobina As Short
    Property URL_API As String
    Property IdRestaurante As Integer

    Property ImpressaoSimples As Boolean

    Property TipoApp As Short

    Property ImprimirPedidoPendente As Boolean
End Class
