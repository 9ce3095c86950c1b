' Shows an incoming order with a countdown that accepts it automatically, while a bell rings on a
' background thread. Form_Load starts the bell and the timer, then the async GetInformacoesGerais
' fills the fields, lays out the details and restarts the countdown. The form closes with OK when
' the countdown ends or the order is accepted, and with Abort when a refusal is confirmed; every
' closing path aborts the sound thread.
Imports System.Threading

Public Class Form_GenericPedidoIntegracao


    Property NumeroPedido As String
    Property ValorPedido As Decimal
    Property Endereco As String
    Property NomeCliente As String
    Property TipoPedido As String
    Property QtdItens As Integer
    ''' <summary>
    ''' Counts timer ticks since the countdown last restarted, and drives both the displayed
    ''' countdown and the automatic close.
    ''' </summary>
    Dim segundos As Integer
    Dim thread As Thread = Nothing
    ReadOnly FonteNormal As New Font("Verdana", 12, FontStyle.Regular)
    ReadOnly FonteNegrito As New Font("Verdana", 12, FontStyle.Bold)
    ReadOnly FonteRodape As New Font("Verdana", 8, FontStyle.Regular)

    ''' <summary>
    ''' Lazy, so a Log instance is only created once an error is reported.
    ''' </summary>
    Private ReadOnly Log As New Lazy(Of Log)

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'inicio thread para tocar um som no notebook

            thread = New Thread(AddressOf playSound) With {
                .IsBackground = True
            }
            ' A background thread cannot keep the process alive, and FormClosed aborts it however
            ' the form is closed.
            thread.Start()

            ' Returns at its first Await, so the lines below run before it fills the form.
            GetInformacoesGerais()

            txtNumeroPedido.Text = NumeroPedido
            txtValorTotal.Text = FormatCurrency(ValorPedido)
            txtQuantidadeItens.Text = String.Format("{0:00}", QtdItens)

            lblPedidoAuto.Text = "Pedido aceito automaticamente em: 20 segundos"
            lblPedidoAuto.BackColor = Color.Transparent
            lblPedidoAuto.ForeColor = Color.DarkRed
            lblPedidoAuto.Font = New Font("Verdana", 12, FontStyle.Bold)
            segundos = 0

            Timer1.Start()
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
        End Try
    End Sub

    Private Sub playSound()
        ' Rings every five seconds until the form closes and aborts this thread.
        While True
            Dim sp As Media.SoundPlayer = New Media.SoundPlayer(My.Resources.Bell)
            sp.Play()
            Threading.Thread.Sleep(5000)
            ' The stream is released only after the sleep, which gives the asynchronous Play up to
            ' five seconds to use it.
            sp.Stream.Dispose()
            sp.Dispose()
        End While
    End Sub

    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        thread.Abort()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' When segundos is 15, this shows 20-15=5, padded to "05".
        lblPedidoAuto.Text = String.Format("Pedido aceito automaticamente em: {0} segundos", (20 - segundos).ToString.PadLeft(2, "0"c))

        ' Cycles the headline through 20, 24 and 26 points; any other size restarts the cycle at
        ' 20.
        If lblDetalhesPedido.Font.Size = 20 Then
            lblDetalhesPedido.Font = New Font("Verdana", 24, FontStyle.Bold)
        ElseIf lblDetalhesPedido.Font.Size = 24 Then
            lblDetalhesPedido.Font = New Font("Verdana", 26, FontStyle.Bold)
        Else
            lblDetalhesPedido.Font = New Font("Verdana", 20, FontStyle.Bold)
        End If

        segundos += 1
        ' Closes on the tick that raises segundos to 21.
        If segundos > 20 Then
            Timer1.Stop()
            DialogResult = Windows.Forms.DialogResult.OK
            thread.Abort()
            Me.Close()
        End If

    End Sub
    Private Sub btnAceitar_Click(sender As Object, e As EventArgs) Handles btnAceitar.Click
        DialogResult = Windows.Forms.DialogResult.OK
        thread.Abort()
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' The countdown waits while the question is open, so it cannot accept the order meanwhile.
        Timer1.Stop()
        Dim resposta As MsgBoxResult = MsgBox(String.Format("Deseja recusar esse pedido ? {0} ATENÇÃO: necessário entrar em contato com o cliente informando cancelamento", vbNewLine), MsgBoxStyle.YesNo, "ATENÇÃO")
        ' Answering No resumes the countdown where it stopped, because segundos is left unchanged.
        If resposta = MsgBoxResult.No Then Timer1.Start() : Exit Sub

        ' Abort tells the caller the order was refused, while both ways of accepting return OK.
        DialogResult = Windows.Forms.DialogResult.Abort
        thread.Abort()
        Me.Close()
    End Sub

    Private Async Sub GetInformacoesGerais()
        Try

            ' Yields, so the rest runs later on the UI thread after Form_Load has returned.
            Await Task.Delay(1)

            txtNomeCliente.Text = NomeCliente
            ' If TipoPedido is Nothing, this throws and the Catch reports it, leaving the
            ' remaining fields unset.
            txtTipoPedido.Text = TipoPedido.ToString
            txtNumeroPedido.Text = NumeroPedido
            txtValorTotal.Text = FormatCurrency(ValorPedido)
            txtQuantidadeItens.Text = String.Format("{0:00}", QtdItens)

            ' Delivery orders (ENTREGA in any letter case) shrink the headline to make room for
            ' the address and fee fields.
            If TipoPedido.ToUpper.Equals("ENTREGA") Then
                lblDetalhesPedido.Location = New Point(19, 94)
                lblDetalhesPedido.Size = New Size(514, 62)
                txtEndereco.Visible = True
                txtTaxa.Visible = True
                txtEndereco.Text = Endereco
            Else
                lblDetalhesPedido.Location = New Point(19, 37)
                lblDetalhesPedido.Size = New Size(514, 119)
                txtEndereco.Visible = False
                txtTaxa.Visible = False
            End If

            lblDetalhesPedido.Text = "Chegou pedido !!"
            lblDetalhesPedido.BackColor = Color.White
            lblDetalhesPedido.Font = New Font("Verdana", 20, FontStyle.Bold)

            lblPedidoAuto.Visible = True
            lblPedidoAuto.Text = "Pedido aceito automaticamente em: 60 segundos"
            lblPedidoAuto.BackColor = Color.Transparent
            lblPedidoAuto.ForeColor = Color.DarkRed
            lblPedidoAuto.Font = New Font("Verdana", 12, FontStyle.Bold)

            ' Restarts the countdown that Form_Load already began, so it counts from when the
            ' fields are filled.
            segundos = 0
            Timer1.Start()
        Catch ex As Exception
            Log.Value.ExibeErro(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, True)
        End Try
    End Sub

End Class
