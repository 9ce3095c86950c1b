' Prints a receipt text on a roll printer. Cupom removes asterisks from the text, sets a custom
' paper width from TamanhoBobina, and prints Vias copies on each installed printer whose name
' matches the first or second entry of NomeImpressora. Every page is drawn by the PrintPage
' handler, which rebuilds the fonts from TamanhoFonte, draws the whole text between two lines and
' ends the job. Bobina and _comp must be set before Print, because the handler reads them.
Imports System.Drawing.Printing

Public Class ImprimirComprovante
    Inherits BaseImpressao

    Public Property TamanhoFonte As Short
    Public Property TamanhoBobina As Short
    Public Property Vias As Short

    Public Property NomeImpressora() As String()

    Private ReadOnly Log As New Lazy(Of Log)
    Private _comp As String

    Public Sub Cupom(comp As String)
        Dim NomeImpressoraPadrao As String = ""

        ' The cleaned text is kept in _comp because the PrintPage handler cannot take it as an
        ' argument.
        _comp = comp.Replace("*", "")

        Try
            With New PrintDocument
                NomeImpressoraPadrao = .PrinterSettings.PrinterName

                AddHandler .PrintPage, AddressOf pdRelatorios_PrintPage

                If String.IsNullOrWhiteSpace(NomeImpressoraPadrao) Then
                    MsgBox("Impressão padrão não selecionada", MsgBoxStyle.Information, "Impressoras")
                    Exit Sub
                End If

                ' Example: TamanhoBobina 80 gives 80 × 3.77 = 301.6, rounded to 302; the paper is
                ' then 322 wide and 2200 high, in hundredths of an inch.
                Bobina = CInt(Math.Round(TamanhoBobina * 3.77, 0))
                .DefaultPageSettings.PaperSize = New PaperSize("personal", Bobina + 20, 2200)

                .PrinterSettings.PrinterName = NomeImpressoraPadrao

                For Each impressora As String In ImpressorasInstaladas()
                    ' NomeImpressora needs at least two entries. A name that is not installed is
                    ' skipped, and if both entries name the same printer it prints twice.
                    If NomeImpressora(0) = impressora Then
                        .PrinterSettings.PrinterName = NomeImpressora(0)

                        ' A Vias value of zero or less prints nothing.
                        For I As Integer = 0 To Vias - 1
                            .Print()
                        Next
                    End If

                    If NomeImpressora(1) = impressora Then
                        .PrinterSettings.PrinterName = NomeImpressora(1)

                        For I As Integer = 0 To Vias - 1
                            .Print()
                        Next
                    End If

                Next
            End With

        Catch ex As InvalidPrinterException
            MsgBox("IMPRESSORA NÃO CADASTRADA", MsgBoxStyle.Information, "IMPRESSORAS")
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
        End Try
    End Sub

    Private Sub IniciarFontes()
        Try
            FonteNegrito = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            FonteTitulo = New Font("Arial", TamanhoFonte + 1, FontStyle.Bold)
            FonteSubtitulo = New Font("Arial", TamanhoFonte, FontStyle.Bold)
            ' If TamanhoFonte is 2 or less, this size is not positive, so Font throws; the error
            ' is logged and rethrown.
            FonteRodape = New Font("Arial", TamanhoFonte - 2)
            FonteNormal = New Font("Arial", TamanhoFonte)
            FonteSublinhada = New Font("Arial", TamanhoFonte, FontStyle.Underline)

        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Throw
        End Try
    End Sub

    Private Sub pdRelatorios_PrintPage(sender As Object, e As PrintPageEventArgs)
        CanetaDaImpressora = New Pen(Color.Black, 1.0F)
        CanetaMarcatexto = New Pen(Color.Black, 1.0F)

        ' Linha is reset on each page so every copy starts at the top.
        Linha = 5
        LinhaAtual = 0

        IniciarFontes()

        e.Graphics.DrawLine(CanetaDaImpressora, 5, Linha, Bobina, Linha)
        DrawText(e, _comp, FonteNormal, 5, Linha, StringAlignment.Near)
        e.Graphics.DrawLine(CanetaMarcatexto, 5, Linha, Bobina, Linha)
        LiberarFontesECanetas()

        e.HasMorePages = False
    End Sub
End Class
