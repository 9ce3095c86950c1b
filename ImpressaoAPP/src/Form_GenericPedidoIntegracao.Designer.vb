<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_GenericPedidoIntegracao
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlContador = New System.Windows.Forms.Panel()
        Me.txtTipoPedido = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtQuantidadeItens = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtValorTotal = New System.Windows.Forms.TextBox()
        Me.txtNumeroPedido = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.BunifuElipse = New Bunifu.Framework.UI.BunifuElipse(Me.components)
        Me.pnlBack = New System.Windows.Forms.Panel()
        Me.txtTaxa = New System.Windows.Forms.TextBox()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.lblDetalhesPedido = New System.Windows.Forms.Label()
        Me.txtNomeCliente = New System.Windows.Forms.TextBox()
        Me.lblPedidoAuto = New System.Windows.Forms.Label()
        Me.btnAceitar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlContador.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.pnlBack.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlContador
        '
        Me.pnlContador.BackColor = System.Drawing.Color.White
        Me.pnlContador.Controls.Add(Me.txtTipoPedido)
        Me.pnlContador.Controls.Add(Me.Label10)
        Me.pnlContador.Controls.Add(Me.txtQuantidadeItens)
        Me.pnlContador.Controls.Add(Me.Label5)
        Me.pnlContador.Controls.Add(Me.Label4)
        Me.pnlContador.Controls.Add(Me.txtValorTotal)
        Me.pnlContador.Controls.Add(Me.txtNumeroPedido)
        Me.pnlContador.Controls.Add(Me.Label3)
        Me.pnlContador.Location = New System.Drawing.Point(19, 12)
        Me.pnlContador.Name = "pnlContador"
        Me.pnlContador.Size = New System.Drawing.Size(514, 68)
        Me.pnlContador.TabIndex = 5
        '
        'txtTipoPedido
        '
        Me.txtTipoPedido.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTipoPedido.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTipoPedido.Enabled = False
        Me.txtTipoPedido.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoPedido.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtTipoPedido.Location = New System.Drawing.Point(376, 34)
        Me.txtTipoPedido.Name = "txtTipoPedido"
        Me.txtTipoPedido.Size = New System.Drawing.Size(132, 24)
        Me.txtTipoPedido.TabIndex = 18
        Me.txtTipoPedido.Text = "Tipo"
        Me.txtTipoPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(420, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 18)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Tipo"
        '
        'txtQuantidadeItens
        '
        Me.txtQuantidadeItens.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtQuantidadeItens.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtQuantidadeItens.Enabled = False
        Me.txtQuantidadeItens.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidadeItens.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtQuantidadeItens.Location = New System.Drawing.Point(289, 34)
        Me.txtQuantidadeItens.Name = "txtQuantidadeItens"
        Me.txtQuantidadeItens.Size = New System.Drawing.Size(81, 24)
        Me.txtQuantidadeItens.TabIndex = 16
        Me.txtQuantidadeItens.Text = "0"
        Me.txtQuantidadeItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(13, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 18)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Pedido n°"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(280, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 18)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Qtd. Itens"
        '
        'txtValorTotal
        '
        Me.txtValorTotal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtValorTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtValorTotal.Enabled = False
        Me.txtValorTotal.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtValorTotal.Location = New System.Drawing.Point(111, 34)
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.Size = New System.Drawing.Size(169, 24)
        Me.txtValorTotal.TabIndex = 16
        Me.txtValorTotal.Text = "R$ 00,00"
        Me.txtValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumeroPedido
        '
        Me.txtNumeroPedido.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNumeroPedido.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumeroPedido.Enabled = False
        Me.txtNumeroPedido.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroPedido.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNumeroPedido.Location = New System.Drawing.Point(11, 33)
        Me.txtNumeroPedido.Name = "txtNumeroPedido"
        Me.txtNumeroPedido.Size = New System.Drawing.Size(94, 24)
        Me.txtNumeroPedido.TabIndex = 16
        Me.txtNumeroPedido.Text = "00"
        Me.txtNumeroPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(141, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Valor Total"
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.pnlCabecalho.Controls.Add(Me.pnlContador)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(554, 86)
        Me.pnlCabecalho.TabIndex = 6
        '
        'BunifuElipse
        '
        Me.BunifuElipse.ElipseRadius = 25
        Me.BunifuElipse.TargetControl = Me
        '
        'pnlBack
        '
        Me.pnlBack.BackColor = System.Drawing.Color.White
        Me.pnlBack.Controls.Add(Me.txtTaxa)
        Me.pnlBack.Controls.Add(Me.txtEndereco)
        Me.pnlBack.Controls.Add(Me.lblDetalhesPedido)
        Me.pnlBack.Controls.Add(Me.txtNomeCliente)
        Me.pnlBack.Controls.Add(Me.lblPedidoAuto)
        Me.pnlBack.Controls.Add(Me.btnAceitar)
        Me.pnlBack.Controls.Add(Me.btnCancelar)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(0, 86)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(554, 211)
        Me.pnlBack.TabIndex = 4
        '
        'txtTaxa
        '
        Me.txtTaxa.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtTaxa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTaxa.Enabled = False
        Me.txtTaxa.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.txtTaxa.Location = New System.Drawing.Point(442, 66)
        Me.txtTaxa.Name = "txtTaxa"
        Me.txtTaxa.Size = New System.Drawing.Size(91, 24)
        Me.txtTaxa.TabIndex = 46
        Me.txtTaxa.Text = "R$ 0,00"
        Me.txtTaxa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEndereco
        '
        Me.txtEndereco.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtEndereco.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEndereco.Enabled = False
        Me.txtEndereco.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndereco.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.txtEndereco.Location = New System.Drawing.Point(19, 36)
        Me.txtEndereco.Multiline = True
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(514, 54)
        Me.txtEndereco.TabIndex = 44
        Me.txtEndereco.Text = "Endereco"
        '
        'lblDetalhesPedido
        '
        Me.lblDetalhesPedido.BackColor = System.Drawing.Color.White
        Me.lblDetalhesPedido.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetalhesPedido.Location = New System.Drawing.Point(19, 93)
        Me.lblDetalhesPedido.Name = "lblDetalhesPedido"
        Me.lblDetalhesPedido.Size = New System.Drawing.Size(514, 62)
        Me.lblDetalhesPedido.TabIndex = 43
        Me.lblDetalhesPedido.Text = "Chegou pedido !!"
        Me.lblDetalhesPedido.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNomeCliente
        '
        Me.txtNomeCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtNomeCliente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNomeCliente.Enabled = False
        Me.txtNomeCliente.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeCliente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.txtNomeCliente.Location = New System.Drawing.Point(19, 6)
        Me.txtNomeCliente.Name = "txtNomeCliente"
        Me.txtNomeCliente.Size = New System.Drawing.Size(514, 24)
        Me.txtNomeCliente.TabIndex = 42
        Me.txtNomeCliente.Text = "Nome"
        '
        'lblPedidoAuto
        '
        Me.lblPedidoAuto.BackColor = System.Drawing.Color.Transparent
        Me.lblPedidoAuto.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPedidoAuto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPedidoAuto.Location = New System.Drawing.Point(95, 165)
        Me.lblPedidoAuto.Name = "lblPedidoAuto"
        Me.lblPedidoAuto.Size = New System.Drawing.Size(339, 40)
        Me.lblPedidoAuto.TabIndex = 36
        Me.lblPedidoAuto.Text = "Pedido aceito automaticamente em: 00 segundos"
        '
        'btnAceitar
        '
        Me.btnAceitar.AccessibleName = "Button"
        Me.btnAceitar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAceitar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAceitar.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnAceitar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAceitar.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAceitar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAceitar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceitar.Location = New System.Drawing.Point(442, 161)
        Me.btnAceitar.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnAceitar.Name = "btnAceitar"
        Me.btnAceitar.Size = New System.Drawing.Size(112, 50)
        Me.btnAceitar.TabIndex = 0
        Me.btnAceitar.Text = "Aceitar"
        Me.btnAceitar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAceitar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.AccessibleName = "Button"
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCancelar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCancelar.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(0, 160)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(87, 51)
        Me.btnCancelar.TabIndex = 38
        Me.btnCancelar.Text = "Recusar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Form_GenericPedidoIntegracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 297)
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.pnlCabecalho)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_GenericPedidoIntegracao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form_InformacoesPedidoIfood"
        Me.TopMost = True
        Me.pnlContador.ResumeLayout(False)
        Me.pnlContador.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.pnlBack.ResumeLayout(False)
        Me.pnlBack.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlContador As Panel
    Friend WithEvents txtNumeroPedido As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtQuantidadeItens As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtValorTotal As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlCabecalho As Panel
    Friend WithEvents BunifuElipse As Bunifu.Framework.UI.BunifuElipse
    Friend WithEvents pnlBack As Panel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents txtTipoPedido As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTaxa As TextBox
    Friend WithEvents txtEndereco As TextBox
    Friend WithEvents lblDetalhesPedido As Label
    Friend WithEvents txtNomeCliente As TextBox
    Friend WithEvents lblPedidoAuto As Label
    Friend WithEvents btnAceitar As Button
    Friend WithEvents btnCancelar As Button
End Class
