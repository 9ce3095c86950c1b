''' <summary>
''' Holds settings as plain auto-properties with no validation or logic, so unset values keep type
''' defaults: False, Nothing and 0.
''' </summary>
Public Class AppOnline
    Public Property Ativo As Boolean
    Public Property Token As String
    Public Property App As String
    Public Property AutoImprimir As Boolean
    Public Property Notify As Boolean
    Public Property Impressora As String
    Public Property Vias As Short
    Public Property TamanhoFonte As Short
    Public Property TamanhoBobina As Short
End Class
