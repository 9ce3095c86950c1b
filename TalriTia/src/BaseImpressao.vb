Imports System.Drawing.Printing

Public Class BaseImpressao

    Public Function ImpressorasInstaladas() As List(Of String)
        Dim Impressoras = PrinterSettings.InstalledPrinters()
        ImpressorasInstaladas = New List(Of String)
        For Each Item In Impressoras
            ImpressorasInstaladas.Add(Item)
        Next
    End Function
    Public Sub AddRectLinhaInteira(ByRef e As PrintPageEventArgs, Texto As String, fonte As Font, x As Integer, ByRef linha As Single, alinhamento As StringAlignment, Optional VisualizarDebug As Boolean = False)
        ' Blank or whitespace text draws nothing but still advances the line by one font height
        ' plus a 5-unit gap.
        If String.IsNullOrWhiteSpace(Texto) Then
            linha += fonte.Height + 5
            Return
        End If
        Dim StrSize = TextRenderer.MeasureText(Texto, fonte)
        Dim RectSize As New SizeF(Bobina - x, fonte.Height)
        ' Estimated number of wrapped lines, rounded up to whole lines. Text 600 wide with Bobina
        ' 300 and x 0 gives fator 2, and text 450 wide gives 2 as well. Bobina must exceed x.
        Dim fator = Math.Ceiling(StrSize.Width / RectSize.Width)
        If fator < 1 Then fator = 1
        ' The area is one font height taller than the estimated lines, and the text keeps to its
        ' top. It wraps the text without clipping it: libgdiplus clips print text by a misplaced box.
        Dim Area = New RectangleF(x, linha, RectSize.Width, fonte.Height + fonte.Height * fator)
        Dim formato As New StringFormat With {
                .Alignment = alinhamento,
                .LineAlignment = StringAlignment.Near,
                .FormatFlags = StringFormatFlags.NoClip
            }
        e.Graphics.DrawString(Texto, fonte, Brushes.Black, Area, formato)
        formato.Dispose()

        ' linha is ByRef, so the caller's current line moves below this block.
        linha += fonte.Height * fator + 5
        If VisualizarDebug Then e.Graphics.DrawRectangle(New Pen(Color.Blue, 3), Rectangle.Round(Area))
    End Sub
    Public FonteNegrito As Font
    Public FonteTitulo As Font
    Public FonteSubtitulo As Font
    Public FonteRodape As Font
    Public FonteNormal As Font
    Public FonteSublinhada As Font
    Public CanetaDaImpressora As Pen
    Public CanetaMarcatexto As Pen
    Public Bobina As Integer
    Public Linha As Single
    Public LinhaAtual As Single
    Public Erro As String
End Class
