''' <summary>
''' Holds one printer's configuration as plain settable properties and has no behavior of its own.
''' Apart from ID_impressora, every value is a nullable Integer or Boolean or a String, so a setting
''' that was never set reads as Nothing and callers must choose their own default. The properties
''' cover copy counts, font sizes, paper width, four margins, a message, a font name and on/off
''' flags.
''' </summary>
Public Class tbl_config_impressora
    Public Property ID_impressora As Integer
    Public Property Nome As String
    Public Property Vias_Entrega As Integer?
    Public Property Vias_Retira As Integer?
    Public Property Reduzida As Boolean?
    Public Property Ativado As Boolean?
    Public Property Taxa As Boolean?
    Public Property Codigo As Boolean?
    Public Property Valor As Boolean?
    Public Property Tamanho As Boolean?
    Public Property Guilhotina As Boolean?
    Public Property Mensagem As String
    Public Property ID_PC As Integer?
    Public Property FonteNegrito As Integer?
    Public Property FonteTitulo As Integer?
    Public Property FonteSubTitulo As Integer?
    Public Property FonteRodape As Integer?
    Public Property FonteNormal As Integer?
    Public Property TamanhoBobina As Integer?
    Public Property MargemEsq As Integer?
    Public Property MargemDir As Integer?
    Public Property MargemSup As Integer?
    Public Property MargemInf As Integer?
    Public Property Cabecalho As Boolean?
    Public Property Particular As Boolean?
    Public Property Ordenar As Boolean?
    Public Property Fonte As String
    Public Property UsarNegrito As Boolean?
End Class
