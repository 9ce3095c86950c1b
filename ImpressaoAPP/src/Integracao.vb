' Polls two online order sources, shows each new order in a confirmation dialog and prints the
' ones the user accepts. services is the entry point: it calls GetPedidoDorleRel when a token is
' set, and GetPedidoSoltanex when an app type and a positive restaurant id are set. DorleRel
' orders print through GetPedido, which prepares customer and item data for Imprimir. Soltanex
' orders are saved, printed through ImprimirGeneric and marked on the service only after printing
' succeeds. Settings come from AppOnline, and GlobalConfig.ListaPedido is read to skip orders that
' are already known.
Imports System.Net
Imports System.Windows.Forms
Public Class Integracao
    ''' <summary>
    ''' Used only for the balloon tip that announces an import.
    ''' </summary>
    Private WithEvents NIcon As New NotifyIcon
    ReadOnly SoltanexService As SoltanexService
    ''' <summary>
    ''' Created on first use, only when an error is logged.
    ''' </summary>
    ReadOnly Log As New Lazy(Of Log)
    Public Sub New()
        ' TipoApp 1 selects soltanex, and any other value selects club.
        SoltanexService = New SoltanexService(If(AppOnline.TipoApp = SoltanexService.Tipo.soltanex, SoltanexService.Tipo.soltanex, SoltanexService.Tipo.club))
    End Sub
    Public Sub services()
        ' A blank token or the literal "token" skips the DorleRel poll.
        If String.IsNullOrWhiteSpace(AppOnline.Token) = False AndAlso AppOnline.Token.Equals("token") = False Then
            GetPedidoDorleRel()
        End If
        ' Both sources are polled on every call, DorleRel first.
        If String.IsNullOrWhiteSpace(AppOnline.TipoApp) = False AndAlso String.IsNullOrWhiteSpace(AppOnline.IdRestaurante) = False AndAlso AppOnline.IdRestaurante > 0 Then GetPedidoSoltanex()
    End Sub
    Private Sub GetPedidoSoltanex()
        Dim ListaPedido As List(Of SoltanexPedido) = SoltanexService.GetSoltanexPedido(AppOnline.IdRestaurante, AppOnline.ImprimirPedidoPendente)
        If IsNothing(ListaPedido) = False Then
            For Each Pedido In ListaPedido
                ' When GlobalConfig.ListaPedido is Nothing every order is skipped; otherwise only
                ' ids already in the list are skipped.
                If IsNothing(GlobalConfig.ListaPedido) = False Then
                    If GlobalConfig.ListaPedido.Any(Function(p) p.ID = Pedido.id) Then
                        Continue For
                    End If
                Else
                    Continue For
                End If
                ' Any forma_entrega other than "RETIRADA", compared case-insensitively, is shown
                ' as Entrega, so an unknown value counts as delivery.
                Dim NewPedido As New Form_GenericPedidoIntegracao With {
                    .QtdItens = Pedido.Itens.Count,
                    .ValorPedido = Pedido.v_pedido,
                    .Endereco = String.Format("{0} {1}", Pedido.endereco_rua, Pedido.endereco_bairro),
                    .TipoPedido = If(Pedido.forma_entrega.ToUpper.Equals("RETIRADA"), "Retira", "Entrega"),
                    .NomeCliente = Pedido.nome,
                    .NumeroPedido = Pedido.id
               }
                'Exibir Detalhes do Pedido
                If NewPedido.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The order is saved as JSON once accepted and before printing, so a failed
                    ' print still leaves the saved copy.
                    Dim JsonPedido As New Json
                    JsonPedido.SalvarJsonPedido(Pedido)
                    'Imprimir Pedido
                    If ImprimirGeneric(Pedido) Then
                        ' Marking happens only after ImprimirGeneric returns True; a cancelled
                        ' dialog or a failed print leaves the order unmarked.
                        SoltanexService.SetSoltanexPedido(Pedido.id)
                    End If
                End If
                ' Forms shown with ShowDialog are not disposed when they close, so each one is
                ' disposed here.
                NewPedido.Dispose()
            Next
        End If
    End Sub
    Private Sub GetPedidoDorleRel()
        ' Nothing and an empty list both mean there are no new orders.
        Dim ListaPedido As List(Of order) = ObdeVia.GetPedidoDorleRel()
        If IsNothing(ListaPedido) = False AndAlso ListaPedido.Count > 0 Then
            ' Announces the number of orders before the dialogs start.
            NIcon.ShowBalloonTip(1500, "Pedidos Online", String.Format("Importando ({0}) Pedidos ...", ListaPedido.Count), ToolTipIcon.Info)
            For Each Pedido In ListaPedido
                ' Only a type of exactly "delivery" shows as Entrega; every other value shows as
                ' Retira, the reverse default of the Soltanex path. Orders are not checked against
                ' GlobalConfig.ListaPedido here, so GetPedido receives every accepted order.
                Dim NewPedido As New Form_GenericPedidoIntegracao With {
                    .QtdItens = Pedido.item.Count,
                    .ValorPedido = Pedido.total_price,
                    .TipoPedido = If(Pedido.type = "delivery", "Entrega", "Retira"),
                    .NomeCliente = Pedido.client_first_name,
                    .Endereco = Pedido.client_address,
                    .NumeroPedido = Pedido.id
                }
                'Exibir Detalhes do Pedido
                If NewPedido.ShowDialog = Windows.Forms.DialogResult.OK Then
                    'Imprimir Pedido
                    GetPedido(Pedido)
                End If
                NewPedido.Dispose()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns False for a Nothing order or any printing exception. GetPedidoSoltanex uses the result
    ''' to decide whether to mark the order.
    ''' </summary>
    Public Function ImprimirGeneric(PedidoAPI As GenericPedido) As Boolean
        ' ImpressaoSimples prints the prepared comprovante text; otherwise the order and its Itens
        ' go to ImprimirGenericApp. Both paths use the same copy count, two printer names, paper
        ' size and font size.
        Try
            If IsNothing(PedidoAPI) Then Return False
            If AppOnline.ImpressaoSimples Then
                With New ImprimirComprovante
                    .Vias = AppOnline.Vias
                    .NomeImpressora = {AppOnline.Impressora, AppOnline.Impressora2}
                    .TamanhoBobina = AppOnline.TamanhoBobina
                    .TamanhoFonte = AppOnline.TamanhoFonte
                    .Cupom(PedidoAPI.comprovante)
                End With
            Else
                With New ImprimirGenericApp
                    .Vias = AppOnline.Vias
                    .NomeImpressora = {AppOnline.Impressora, AppOnline.Impressora2}
                    .TamanhoBobina = AppOnline.TamanhoBobina
                    .TamanhoFonte = AppOnline.TamanhoFonte
                    .Pedido = PedidoAPI
                    .ListaItens = PedidoAPI.Itens
                    .Cupom(False)
                End With
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#Region "DorleRel"
    ''' <summary>
    ''' Prints a DorleRel order, then derives service and payment codes for orders not yet in
    ''' GlobalConfig.ListaPedido. Errors, including a failed print, are logged rather than raised.
    ''' </summary>
    Public Sub GetPedido(PedidoAPI As order)
        Dim ListaItens As New List(Of item)
        Try
            ' Pedido, Pagamento and Cliente all refer to the same order object, so the phone
            ' change made by GetCliente is visible through each of them.
            Dim Pagamento = PedidoAPI
            Dim Pedido = PedidoAPI
            Dim Cliente As order = GetCliente(PedidoAPI)
            ListaItens = GetListaItens(PedidoAPI)

            With New Imprimir
                .Pedido = Pedido
                .Cliente = Cliente
                .Pagamento = Pagamento
                .Lista = ListaItens
                .Vias = AppOnline.Vias
                .NomeImpressora = {AppOnline.Impressora, AppOnline.Impressora2}
                .TamanhoBobina = AppOnline.TamanhoBobina
                .TamanhoFonte = AppOnline.TamanhoFonte
                .Cupom(False)
            End With

            ' This check runs after printing, so if GlobalConfig.ListaPedido is Nothing the
            ' exception is logged after the receipt has printed.
            If GlobalConfig.ListaPedido.Where(Function(s) s.ID = Pedido.id).Any = False Then
                Dim Servi As Short
                ' pickup, table_reservation and order_ahead give 0; delivery and any unknown type
                ' give 1.
                Select Case Pedido.type
                    Case "pickup"
                        Servi = 0
                    Case "delivery"
                        Servi = 1
                    Case "table_reservation"
                        Servi = 0
                    Case "order_ahead"
                        Servi = 0
                    Case Else
                        Servi = 1
                End Select
                Dim Pagamento_Forma As Short
                ' CARD gives 1; CASH and any other value give 0.
                Select Case Pedido.payment
                    Case "CASH"
                        Pagamento_Forma = 0
                    Case "CARD"
                        Pagamento_Forma = 1
                    Case Else
                        Pagamento_Forma = 0
                End Select
            End If
        Catch ex As WebException
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
        Catch ex As Exception
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Removes every "+55" from client_phone in place, so "+5512345" becomes "12345"; a Nothing
    ''' phone throws and the result is Nothing.
    ''' </summary>
    Private Function GetCliente(ClienteAPI As order) As order
        Try
            ClienteAPI.client_phone = ClienteAPI.client_phone.Replace("+55", "")
            Return ClienteAPI
        Catch ex As WebException
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Return Nothing
        Catch ex As Exception
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Copies the order's items into a new list holding the same elements; a Nothing item list
    ''' throws and the result is Nothing.
    ''' </summary>
    Private Function GetListaItens(ListaItensAPI As order) As List(Of item)
        Dim ListaItens As New List(Of item)
        Try
            For Each Lista In ListaItensAPI.item
                ListaItens.Add(Lista)
            Next
            Return ListaItens
        Catch ex As WebException
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Return Nothing
        Catch ex As Exception
            Log.Value.ExibeErro(Reflection.MethodBase.GetCurrentMethod().Name, ex, True)
            Return Nothing
        End Try
    End Function


#End Region
End Class
