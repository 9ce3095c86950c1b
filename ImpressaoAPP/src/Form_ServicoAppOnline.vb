' Runs an order-printing service window: it polls an integration in the background, lists today's
' saved orders with totals, and lets the user reprint any of them. On load it builds the list
' columns and reads today's order files into the shared GlobalConfig.ListaPedido. It then shows
' the tray icon, starts the BackgroundWorker and starts the Timer. The worker runs
' integracao.services on the window thread, sleeping five seconds after each poll that completes.
' Each Timer tick re-reads the folder with LoadFiles, which adds only order IDs not yet listed and
' then refreshes the grid and the summary labels.
Imports System.ComponentModel
Imports BrightIdeasSoftware
Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Class Form_ServicoAppOnline
    ''' <summary>
    ''' Tray icon that carries the balloon tips and the context menu; MostraIcone copies the form's
    ''' own icon onto it.
    ''' </summary>
    Private WithEvents NIcon As New NotifyIcon
    ''' <summary>
    ''' One instance is shared by the background poll and both reprint paths in the button handler.
    ''' </summary>
    Private ReadOnly integracao As Integracao = New Integracao()
    Private ReadOnly TaxaEntrega As Decimal = 0
    ''' <summary>
    ''' Counts consecutive failed polls, and only the worker thread reads or writes it after
    ''' startup. Load sets it to 0 before the worker starts.
    ''' </summary>
    Private ErroServico As Int16
    ''' <summary>
    ''' The Log instance is created on the first access to Log.Value.
    ''' </summary>
    Private ReadOnly Log As Lazy(Of Log) = New Lazy(Of Log)

    ''' <summary>
    ''' Order matters: the columns must exist before LoadFiles pushes rows into the list. The tray
    ''' icon must be visible before IniciarServico shows its balloon tip.
    ''' </summary>
    Private Sub Form_App_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CarregarObjectListView()
            LoadFiles()
            ErroServico = 0
            MostraIcone()
            IniciarServico()
            Timer.Start()
        Catch ex As Exception
            ' A step that throws skips every step after it, so the worker or the timer may be left
            ' unstarted.
            Log.Value.ExibeErro(MethodBase.GetCurrentMethod().Name, ex, True)
        End Try

    End Sub

#Region "BackGround Worker"

    ''' <summary>
    ''' Cancellation support must be on before the run, or CancelAsync in PararServico_Click would
    ''' throw.
    ''' </summary>
    Private Sub IniciarServico()
        BackgroundWorker.WorkerSupportsCancellation = True
        BackgroundWorker.WorkerReportsProgress = True
        BackgroundWorker.RunWorkerAsync()
        ' RunWorkerAsync throws while a run is still busy, and disabling this button keeps it from
        ' starting a second run.
        btnIniciar.Enabled = False
        btnParar.Enabled = True
        NIcon.ShowBalloonTip(1500, "Pedidos Online", "Serviço de Pedidos Online Ativo! ", ToolTipIcon.Info)
    End Sub

    Private Sub IniciarServico_Click(sender As Object, e As EventArgs) Handles btnIniciar.Click
        IniciarServico()
    End Sub

    Private Sub MostraIcone()
        NIcon.Icon = Icon
        NIcon.Visible = True
        NIcon.Text = "Serviço AppOnline"
        NIcon.ContextMenuStrip = CMS
    End Sub

    Private Sub EscondeIcone()
        NIcon.Visible = False
    End Sub

    Private Sub PararServico_Click(sender As Object, e As EventArgs) Handles btnParar.Click
        ' CancelAsync only sets CancellationPending. The loop notices it at its next check, after
        ' the current poll and up to five seconds of sleep, while Close below ends the window at
        ' once.
        BackgroundWorker.CancelAsync()
        NIcon.ShowBalloonTip(1500, "Pedidos Online", "Serviço Pedido Online foi destivado!", ToolTipIcon.Warning)
        Close()
    End Sub

    ''' <summary>
    ''' Toggles between minimized and normal, and the menu text always names the action the next
    ''' click will take.
    ''' </summary>
    Private Sub EscondeCMS_Click(sender As Object, e As EventArgs) Handles EscondeCMS.Click
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
            EscondeCMS.Text = "Minimizar Serviço"
        Else
            WindowState = FormWindowState.Minimized
            EscondeCMS.Text = "Exibir Serviço"
        End If
    End Sub

    ''' <summary>
    ''' DoWork runs on a thread-pool thread, which is why the poll is marshalled with Invoke instead
    ''' of being called directly.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker.DoWork

        While True
            Try
                ' The loop ends on cancellation or after five caught failures in a row. Each poll
                ' that completes sets ErroServico back to 0.
                If BackgroundWorker.CancellationPending Or ErroServico >= 5 Then Return
                ' The poll runs on the window's thread, so the order dialog it opens gets its Await
                ' continuations on its own thread.
                Invoke(New MethodInvoker(AddressOf integracao.services))
                ErroServico = 0
                Thread.Sleep(5000)
            Catch ex As Exception
                ' This message box blocks the worker loop until it is dismissed, so no new poll
                ' starts while it is open.
                MsgBox(MethodBase.GetCurrentMethod().Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
                ' A failed poll skips the sleep, so the next attempt follows as soon as the box is
                ' closed.
                ErroServico += 1
            End Try
        End While

    End Sub

    Private Sub Minimizar_Click(sender As Object, e As EventArgs) Handles btnMinimizar.Click
        WindowState = FormWindowState.Minimized
    End Sub

#End Region

#Region "OBJECTLISTVIEW PEDIDOS"

    ''' <summary>
    ''' Clear removes the previous columns and rows, so calling this again rebuilds the list from
    ''' scratch.
    ''' </summary>
    Public Sub CarregarObjectListView()
        Try

            'Definir Style dos HEADERS
            Dim hfs As New HeaderFormatStyle
            hfs.SetBackColor(Color.FromArgb(40, 40, 40))
            hfs.SetForeColor(Color.White)
            hfs.SetFont(New Font("Tahoma", 11, FontStyle.Bold))

            With ObjectListPedido

                .Clear()

                .Columns.Add(New OLVColumn With {.Text = "", .Width = 30})
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = hfs, .Text = "# ID Pedido", .AspectName = "ID", .Width = 120, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})

                ' The button cell is bound to the ID, but the converter shows "Imprimir" on every
                ' row. A click raises ButtonClick, which is handled below.
                .Columns.Add(New OLVColumn With {
                             .HeaderFormatStyle = hfs,
                             .Text = "impressão",
                             .IsButton = True,
                             .AspectName = "ID",
                             .ButtonSizing = OLVColumn.ButtonSizingMode.CellBounds,
                             .AspectToStringConverter = Function(c As Object) "Imprimir",
                             .Width = 120,
                             .HeaderTextAlign = HorizontalAlignment.Center,
                             .TextAlign = HorizontalAlignment.Center
                             })

                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = hfs, .Text = "Data", .AspectName = "Data", .Width = 200, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})

                ' Tipo 0 shows "Local" and any other value shows "Entrega". Moeda 0 shows
                ' "Dinheiro" and any other value "Cartao", matching the codes LoadFiles stores.
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = hfs, .Text = "Tipo", .AspectName = "Tipo", .AspectToStringConverter = Function(c As Object) If(c = 0, "Local", "Entrega"), .Width = 100, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = hfs, .Text = "Moeda", .AspectName = "Moeda", .AspectToStringConverter = Function(c As Object) If(c = 0, "Dinheiro", "Cartao"), .Width = 100, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})
                ' "{0:C}" formats the value as currency in the current culture.
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = hfs, .Text = "Taxa", .AspectName = "Taxa", .AspectToStringFormat = "{0:C}", .Width = 100, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = hfs, .Text = "Total", .AspectName = "Total", .AspectToStringFormat = "{0:C}", .Width = 100, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})

                .RowHeight = 20
                .ShowGroups = False
            End With

            ' Styles the message that the list shows when it has no rows.
            Dim overlay As TextOverlay = TryCast(ObjectListPedido.EmptyListMsgOverlay, TextOverlay)
            overlay.TextColor = Color.White
            overlay.BackColor = Color.FromArgb(80, 80, 80)
            overlay.BorderColor = Color.FromArgb(40, 40, 40)
            overlay.BorderWidth = 2.0F
            overlay.Font = New Font("Tahoma", 28, FontStyle.Bold)
            overlay.Rotation = 0

        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the folder for the current month and year, for example "3_" plus the year for month 3,
    ''' since the month is not zero-padded.
    ''' </summary>
    Private Sub LoadFiles()
        Try
            If Directory.Exists(String.Format("C:\DorleRel\Pedidos\{0}_{1}", Now.Month, Now.Year)) Then

                Dim dir As New DirectoryInfo(String.Format("C:\DorleRel\Pedidos\{0}_{1}", Now.Month, Now.Year))

                For Each file As FileInfo In dir.GetFiles()

                    ' Only the day number is compared; the month and year come from the folder
                    ' name.
                    If file.LastWriteTime.Day = Now.Day Then

                        ' Any name containing "json" is read as a Json order. Every other file is
                        ' read through ObdeVia with ".xml" removed.
                        If file.Name.Contains("json") Then

                            Dim pedido = New Json().GetPedidoJson_Local(file.Name.Replace(".json", ""))

                            If Not IsNothing(pedido) Then
                                ' The ID check keeps each order once, so repeated Timer ticks do
                                ' not add the same file again.
                                If Not GlobalConfig.ListaPedido.Any(Function(c) c.ID = pedido.id) Then
                                    ' Tipo is 1 when endereco_rua has text and 0 when it is blank.
                                    ' Moeda is 0 only when forma_pagamento equals 1, otherwise 1.
                                    GlobalConfig.ListaPedido.Add(New PedidoDaLista With {
                                                                  .ID = pedido.id,
                                                                  .Data = file.LastWriteTime,
                                                                  .SubTotal = pedido.v_pedido,
                                                                  .Taxa = pedido.v_frete,
                                                                  .Tipo = If(String.IsNullOrWhiteSpace(pedido.endereco_rua), 0, 1),
                                                                  .Moeda = If(pedido.forma_pagamento = 1, 0, 1)
                                                                 })
                                End If
                            End If
                        Else
                            ' If the file yields no order, the ?. lookups below send both Select
                            ' Case blocks to Case Else, and the IsNothing check then skips adding
                            ' it.
                            Dim pedido = GlobalConfig.ObdeVia.GetPedidoJson_Local(file.Name.Replace(".xml", ""))
                            Dim tipo As Int16
                            ' Only "delivery" and unrecognised types give 1. For example,
                            ' "dine_in" becomes 0 and shows as Local, while an unknown type shows
                            ' as Entrega.
                            Select Case pedido?.type
                                Case "pickup" : tipo = 0
                                Case "delivery" : tipo = 1
                                Case "table_reservation" : tipo = 0
                                Case "order_ahead" : tipo = 0
                                Case "dine_in" : tipo = 0
                                Case Else : tipo = 1
                            End Select

                            Dim Moeda As Int16
                            ' Anything other than "CARD", including a missing value, is counted as
                            ' cash (0).
                            Select Case pedido?.payment
                                Case "CASH" : Moeda = 0
                                Case "CARD" : Moeda = 1
                                Case Else : Moeda = 0
                            End Select

                            If Not IsNothing(pedido) Then
                                If Not GlobalConfig.ListaPedido.Any(Function(c) c.ID = pedido.id) Then
                                    GlobalConfig.ListaPedido.Add(New PedidoDaLista With {
                                                          .ID = pedido.id,
                                                          .Data = file.LastWriteTime,
                                                          .SubTotal = pedido.total_price,
                                                          .Taxa = pedido.tax_value,
                                                          .Tipo = tipo,
                                                          .Moeda = Moeda
                                                         })
                                End If
                            End If

                        End If

                    End If
                Next

                ' The grid and totals are refreshed only when the month folder exists, even if no
                ' new order was added.
                AtualizarObjectListView()

            End If
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every row and gives each one its own new green border decoration and light green
    ''' background.
    ''' </summary>
    Private Sub ObjectList_FormatRow(sender As Object, e As FormatRowEventArgs) Handles ObjectListPedido.FormatRow
        Dim decoration As RowBorderDecoration = New RowBorderDecoration
        decoration.BorderPen = New Pen(Color.Green, 1)
        decoration.FillBrush = Nothing
        decoration.CornerRounding = 0
        decoration.BoundsPadding = New Drawing.Size(0, -1)
        e.Item.Decorations.Add(decoration)
        e.Item.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Reprints the order on the clicked row, using the ID text from that row.
    ''' </summary>
    Private Sub ObjectListPedido_ButtonClick(sender As Object, e As CellClickEventArgs) Handles ObjectListPedido.ButtonClick

        If GlobalConfig.AppOnline.IdRestaurante > 0 Then

            ' SubItems(1) is the ID column, because index 0 is the blank first column. A
            ' restaurant id above zero selects the Json reprint path; otherwise the ObdeVia order
            ' is fetched and sent again.
            If integracao.ImprimirGeneric(New Json().GetPedidoJson_Local(e.Item.SubItems(1).Text)) Then
                NIcon.ShowBalloonTip(1500, "Pedidos Soltanex", "Reimpressão Pedido ", ToolTipIcon.Info)
            Else
                NIcon.ShowBalloonTip(1500, "Pedidos Soltanex", "Falha Reimpressão", ToolTipIcon.Error)

            End If

        Else
            ' The ID text from the row is used directly as the name that GetPedidoJson_Local
            ' reads.
            Dim pedido = GlobalConfig.ObdeVia.GetPedidoJson_Local(e.Item.SubItems(1).Text)

            If Not IsNothing(pedido) Then
                ' The success balloon appears once the order is found, before GetPedido is called.
                NIcon.ShowBalloonTip(1500, "Pedidos Online", "Reimpressão Pedido ", ToolTipIcon.Info)
                integracao.GetPedido(pedido)
            Else
                NIcon.ShowBalloonTip(1500, "Pedidos Online", "Falha Reimpressão", ToolTipIcon.Error)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the shared list sorted by descending ID, then recomputes the four
    ''' summary labels and the grand total.
    ''' </summary>
    Public Sub AtualizarObjectListView()
        Try
                '# Ordena Objects por ID Pedido
                ObjectListPedido.SetObjects(GlobalConfig.ListaPedido.OrderByDescending(Function(c) c.ID))

                '# CALCULANDO TOTAIS FINAIS
                Dim totalTaxaEntrega As Decimal = GlobalConfig.ListaPedido.Where(Function(c) c.Tipo = 1).Sum(Function(c) c.Total)
                ' Each total sums Total over the matching Tipo. For example, delivery orders of 10
                ' and 15 plus a pickup of 20 give Entrega 25 and Retirada 20.
                Dim totalTaxaRetirada As Decimal = GlobalConfig.ListaPedido.Where(Function(c) c.Tipo = 0).Sum(Function(c) c.Total)

                ' The payment split uses the same orders, so dinheiro plus cartao equals the grand
                ' total whenever every Moeda is 0 or 1.
                Dim totaldinheiro As Decimal = GlobalConfig.ListaPedido.Where(Function(c) c.Moeda = 0).Sum(Function(c) c.Total)
                Dim totalcartao As Decimal = GlobalConfig.ListaPedido.Where(Function(c) c.Moeda = 1).Sum(Function(c) c.Total)

                lblEntrega.Text = FormatCurrency(totalTaxaEntrega)
                lblRetirada.Text = FormatCurrency(totalTaxaRetirada)
                lbldinheiro.Text = FormatCurrency(totaldinheiro)
                lblcartao.Text = FormatCurrency(totalcartao)

                ' The grand total adds only Tipo 0 and 1. Those are the only values LoadFiles
                ' stores, so in the example above it shows 45.
                lbltotal.Text = FormatCurrency(totalTaxaEntrega + totalTaxaRetirada)

        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
        End Try
    End Sub

    Private Sub btnConfig_Click(sender As Object, e As EventArgs) Handles btnConfig.Click
        ' Shows the default instance of Form_config without blocking this window.
        Form_config.Show()
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        ' Only the in-memory list is emptied. The next Timer tick re-reads today's files, so their
        ' orders appear again.
        GlobalConfig.ListaPedido.Clear()
        AtualizarObjectListView()
    End Sub

    ''' <summary>
    ''' Each tick re-reads the folder, and the ID check in LoadFiles keeps orders already listed
    ''' from being added twice.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        LoadFiles()
    End Sub

#End Region

End Class
