' A Windows Forms window that polls an order service in the background, prints a receipt for each
' order it receives and lists the printed order IDs with a reprint button. On load it builds the
' list columns, seeds the list from the XML file names in the current month's folder, reads the
' settings (asking for them when the token is unset), creates the DorleRel client from the token
' and starts the worker. The worker calls GetPedidoApp every five seconds. Each order goes through
' GetPedido, which strips the country prefix from the phone via GetCliente, filters items via
' GetListaItens, prints through Imprimir and adds its ID to ListaPedido once. ListaPedido is
' shared by the loader, the polling path and the clear button, and the view is rebuilt from it
' with SetObjects, while a tray icon and its menu let the window hide on minimize and come back.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading
Imports BrightIdeasSoftware

Public Class Form_ServicoAppOnline
    Private AppOnlineBll As New AppOnlineBLL
    ''' <summary>
    ''' Settings read by GetConfigApp: the Token builds the client, and Vias, Impressora,
    ''' TamanhoBobina and TamanhoFonte go to every print job.
    ''' </summary>
    Private AppOnline As AppOnline
    ''' <summary>
    ''' Client built from the token in Load before the worker starts; it fetches new orders and
    ''' reads saved orders for reprint.
    ''' </summary>
    Private ObdeVia As DorleRel
    Private TaxaEntrega As Decimal = 0
    ''' <summary>
    ''' IDs shown in the list view; GetPedido adds an ID only when it is absent, so a repeated poll
    ''' or a reprint adds no second row.
    ''' </summary>
    Dim ListaPedido As New List(Of PedidoDaLista)
    Public Sub New()
        ' essa chamada é exigida pelo designer.
        InitializeComponent()
    End Sub

    Private WithEvents NIcon As New NotifyIcon
    ''' <summary>
    ''' Count of polling cycles in a row that threw; written by the worker loop and reset to zero in
    ''' Load.
    ''' </summary>
    Dim ErroServico As Short

    Private Sub Form_App_Load(sender As Object, e As EventArgs) Handles Me.Load
        CarregarObjectListView()
        AppOnline = AppOnlineBll.GetConfigApp
        ' Styles the message the list shows while it has no rows.
        Dim CustomOverlay = TryCast(Me.ObjectListPedido.EmptyListMsgOverlay, TextOverlay)
        CustomOverlay.TextColor = Color.White
        CustomOverlay.BackColor = Color.FromArgb(80, 80, 80)
        CustomOverlay.BorderColor = Color.FromArgb(40, 40, 40)
        CustomOverlay.BorderWidth = 2.0F
        CustomOverlay.Font = New Font("Tahoma", 28, FontStyle.Bold)
        CustomOverlay.Rotation = 0
        ' A blank token or the literal text "token" both count as unset.
        If String.IsNullOrWhiteSpace(AppOnline.Token) OrElse AppOnline.Token.Equals("token") Then
            MsgBox("Token não configurado!")
            ' The dialog is modal, so it closes before the client below is built; the settings
            ' it saved are read again for it.
            Form_config.ShowDialog()
            AppOnline = AppOnlineBll.GetConfigApp

        End If
        ObdeVia = New DorleRel(AppOnline.Token)
        ErroServico = 0
        Call MostraIcone()
        Call IniciarServico()

    End Sub

    ''' <summary>
    ''' Cancellation support is turned on here so that PararServico_Click's CancelAsync can end the
    ''' loop; RunWorkerAsync throws if the worker is already busy, and disabling the start button
    ''' keeps it from being started twice.
    ''' </summary>
    Private Sub IniciarServico()
        BackgroundWorker.WorkerSupportsCancellation = True
        BackgroundWorker.WorkerReportsProgress = True
        BackgroundWorker.RunWorkerAsync()
        btnIniciar.Enabled = False
        btnParar.Enabled = True
        NIcon.ShowBalloonTip(1500, "Pedidos Online", "Serviço de Pedidos Online Ativo! ", ToolTipIcon.Info)
    End Sub
    Private Sub IniciarServico_Click(sender As Object, e As EventArgs) Handles btnIniciar.Click
        Call IniciarServico()
    End Sub

    Private Sub MostraIcone()
        NIcon.Icon = Me.Icon
        NIcon.Visible = True
        NIcon.Text = "Serviço AppOnline"
        NIcon.ContextMenuStrip = CMS
    End Sub

    Private Sub EscondeIcone()
        NIcon.Visible = False
    End Sub
    Private Sub PararServico_Click(sender As Object, e As EventArgs) Handles btnParar.Click
        ' CancelAsync only sets CancellationPending; the loop sees it at the top of its next
        ' cycle, after the current five-second sleep.
        BackgroundWorker.CancelAsync()
        NIcon.ShowBalloonTip(1500, "Pedidos Online", "Serviço Pedido Online foi destivado!", ToolTipIcon.Warning)
        Call EscondeIcone()
        Me.Close()
    End Sub

    ''' <summary>
    ''' When hidden, the window is restored; otherwise it is minimized, which makes Form_Resize hide
    ''' it, so the menu text flips to name the other action.
    ''' </summary>
    Private Sub EscondeCMS_Click(sender As Object, e As EventArgs) Handles EscondeCMS.Click
        If Not Me.Visible Then
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
            Me.EscondeCMS.Text = "Minimizar Serviço"
        Else
            Me.WindowState = FormWindowState.Minimized
            Me.EscondeCMS.Text = "Exibir Serviço"
        End If
    End Sub
    ''' <summary>
    ''' Hiding on minimize leaves only the tray icon, whose menu brings the window back.
    ''' </summary>
    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub


    ''' <summary>
    ''' A failed cycle skips both the counter reset and the sleep, so five failures in a row end the
    ''' loop with no wait between them.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker.DoWork
        While True
            Try
                ' The loop ends on cancellation or once five polling cycles in a row have failed;
                ' each cycle that completes sets the counter back to zero.
                If BackgroundWorker.CancellationPending Or ErroServico >= 5 Then
                    Exit While
                End If

                Call GetPedidoApp()
                ErroServico = 0

                System.Threading.Thread.Sleep(5000)
            Catch ex As Exception
                MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
                ErroServico += 1
            End Try

        End While

    End Sub

    Private Sub Minimizar_Click(sender As Object, e As EventArgs) Handles btnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' Nothing or an empty batch does nothing; otherwise a balloon shows the count and the orders
    ''' are handled one at a time in the order returned.
    ''' </summary>
    Private Sub GetPedidoApp()
        Dim PedidosAPI = ObdeVia.GetPedidoDorleRel()
        If Not IsNothing(PedidosAPI) Then
            If PedidosAPI.Count > 0 Then
                NIcon.ShowBalloonTip(1500, "Pedidos Online", "Importando (" & PedidosAPI.Count & ") Pedidos ...", ToolTipIcon.Info)
                For Each item In PedidosAPI
                    Call GetPedido(item)
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Used both for new orders and for reprints. The same order object serves as order, client and
    ''' payment data. Errors are shown and not rethrown, so one failing order neither stops the rest
    ''' of the batch nor counts toward ErroServico.
    ''' </summary>
    Private Sub GetPedido(PedidoAPI As order)

        Dim Entrada As order = Nothing
        Dim Cliente As order = Nothing
        Dim Lista As List(Of item) = New List(Of item)
        Try
            Entrada = PedidoAPI
            Cliente = GetCliente(PedidoAPI)
            Lista = GetListaItens(PedidoAPI)


            ' Copies, printer, paper width and font size all come from the settings read at
            ' startup.
            Dim Impressao As New Imprimir With {.Pedido = PedidoAPI, .Cliente = Cliente, .Pagamento = Entrada, .Lista = Lista, .Vias = AppOnline.Vias, .NomeImpressora = AppOnline.Impressora, .TamanhoBobina = AppOnline.TamanhoBobina, .TamanhoFonte = AppOnline.TamanhoFonte}
            Impressao.Cupom(False)

            ' Only the first print of an ID adds a row; a reprint prints again and leaves the list
            ' unchanged.
            If Not ListaPedido.Where(Function(x) x.ID = PedidoAPI.id).Any() Then
                ListaPedido.Add(New PedidoDaLista With {.ID = PedidoAPI.id})
                AtualizarObjectListView()
            End If
        Catch ex As WebException
            MsgBox("Não foi possivel acessar o servidor," & vbCrLf & " por favor verifique sua internet!",
                    MsgBoxStyle.Information, "Sem conexão")
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Information, "Falha :/")
        End Try
    End Sub

    Private Function GetCliente(ClienteAPI As order) As order

        Try
            ' Removes every "+55" from the phone and changes the order in place, so the caller's
            ' object carries the shorter number; a missing phone throws, and the method then
            ' returns Nothing after the message.
            ClienteAPI.client_phone = ClienteAPI.client_phone.Replace("+55", "")
            Return ClienteAPI

        Catch ex As WebException
            MsgBox("Não foi possivel acessar o servidor," & vbCrLf & " por favor verifique sua internet!",
                    MsgBoxStyle.Information, "Sem conexão")
            Return Nothing
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
            Return Nothing
        End Try
    End Function

    Private Function GetListaItens(ListaItensAPI As order) As List(Of item)
        Dim listaDeItemFiltrado As New List(Of item)
        Try

            For Each Linha In ListaItensAPI.item
                ' Drops lines whose type, in any letter case, is DELIVERY_FEE or PROMO_ITEM; a
                ' line with no type throws, and the method then returns Nothing.
                If Not Linha.type.ToUpper.Equals("DELIVERY_FEE") And Not Linha.type.ToUpper.Equals("PROMO_ITEM") Then
                    listaDeItemFiltrado.Add(Linha)
                End If
            Next

            Return listaDeItemFiltrado
        Catch ex As WebException
            MsgBox("Não foi possivel acessar o servidor," & vbCrLf & " por favor verifique sua internet!",
                    MsgBoxStyle.Information, "Sem conexão")
            Return Nothing
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the columns, then seeds ListaPedido with the orders saved during the current month.
    ''' </summary>
    Private Sub CarregarObjectListView()
        Try
            Dim HeaderFormatStyle = New HeaderFormatStyle()
            ' Change the header back color, fore color and font
            HeaderFormatStyle.SetBackColor(Color.FromArgb(40, 40, 40))
            HeaderFormatStyle.SetForeColor(Color.White)
            HeaderFormatStyle.SetFont(New Font("Tahoma", 14, FontStyle.Bold))
            With ObjectListPedido
                .Clear()
                .Columns.Add(New OLVColumn With {.Text = "", .Width = 30})
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = HeaderFormatStyle, .Text = "# ID Pedido", .AspectName = "ID", .Width = 250, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})
                ' The button column binds to ID but always shows the text Imprimir; its clicks
                ' arrive at ObjectListPedido_ButtonClick.
                .Columns.Add(New OLVColumn With {.HeaderFormatStyle = HeaderFormatStyle, .Text = "Reimpressão", .IsButton = True, .AspectName = "ID", .ButtonSizing = OLVColumn.ButtonSizingMode.CellBounds, .AspectToStringConverter = Function(r) "Imprimir", .Width = 200, .HeaderTextAlign = HorizontalAlignment.Center, .TextAlign = HorizontalAlignment.Center})
                .RowHeight = 40
                .ShowGroups = False
            End With

            ' The folder name is the month without zero padding, an underscore and the year, so
            ' month 3 gives a name starting "3_".
            If Directory.Exists("C:\DorleRel\Pedidos\" & DateAndTime.Now.Month & "_" & DateAndTime.Now.Year) Then
                Dim Pasta As DirectoryInfo = New DirectoryInfo("C:\DorleRel\Pedidos\" & DateAndTime.Now.Month & "_" & DateAndTime.Now.Year)

                Dim Arquivos As FileInfo() = Pasta.GetFiles

                For Each Arquivo In Arquivos
                    ' Each file name without ".xml" must parse as a Long: 12345.xml gives ID
                    ' 12345, while any other name throws and stops the seeding with a message. IDs
                    ' already added stay in ListaPedido but are not shown until the next refresh.
                    ListaPedido.Add(New PedidoDaLista With {.ID = CLng(Arquivo.Name.Replace(".xml", ""))})
                Next
                AtualizarObjectListView()
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & " " & ex.GetBaseException.ToString, MsgBoxStyle.Critical, "Falha :/")
        End Try
    End Sub

    ''' <summary>
    ''' Every row gets the same light green fill and a thin green border, and a new decoration is
    ''' added each time a row is formatted.
    ''' </summary>
    Private Sub ObjectList_FormatRow(sender As Object, e As FormatRowEventArgs) Handles ObjectListPedido.FormatRow


        Dim Decorador As New RowBorderDecoration
        With Decorador
            .BorderPen = New Pen(Color.Green, 1)
            .FillBrush = Nothing
            .CornerRounding = 0.0F
            .BoundsPadding = New Size(0, -1)
        End With

        e.Item.Decorations.Add(Decorador)
        e.Item.BackColor = Color.LightGreen
    End Sub

    Private Sub ObjectListPedido_ButtonClick(sender As Object, e As CellClickEventArgs) Handles ObjectListPedido.ButtonClick
        ' Sub-item 1 is the ID column, so its text is parsed back to a Long to load the saved
        ' order for reprinting.
        Dim PedidoAPI = ObdeVia.GetPedidoJson_Local(CLng(e.Item.SubItems(1).Text))
        If Not IsNothing(PedidoAPI) Then
            NIcon.ShowBalloonTip(1500, "Pedidos Online", "Reimpressão Pedido ", ToolTipIcon.Info)
            GetPedido(PedidoAPI)
        Else
            NIcon.ShowBalloonTip(1500, "Pedidos Online", "Falha Reimpressão", ToolTipIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the whole list each time rather than adding single rows.
    ''' </summary>
    Private Sub AtualizarObjectListView()

        ObjectListPedido.SetObjects(ListaPedido)

    End Sub

    ''' <summary>
    ''' Opened without waiting, so settings saved there reach AppOnline and the client only when
    ''' this form loads again.
    ''' </summary>
    Private Sub btnConfig_Click(sender As Object, e As EventArgs) Handles btnConfig.Click
        Form_config.Show()
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        ' The IDs go with the rows, so the next update shows only the orders that come after.
        ListaPedido.Clear()
        ObjectListPedido.Items.Clear()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Process.Start("www.empresa.example")
    End Sub

End Class
