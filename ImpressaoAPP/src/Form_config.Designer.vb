<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtToken = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVias = New System.Windows.Forms.TextBox()
        Me.ComboImpressoras = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTamanhoFonte = New System.Windows.Forms.TextBox()
        Me.bobina80 = New System.Windows.Forms.RadioButton()
        Me.bobina57 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtURL_Pedido = New System.Windows.Forms.TextBox()
        Me.ComboImpressoras2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtIDApp = New System.Windows.Forms.TextBox()
        Me.chkPedidosPendentes = New System.Windows.Forms.CheckBox()
        Me.chkTipoImpressao = New System.Windows.Forms.CheckBox()
        Me.radio_soltanex = New System.Windows.Forms.RadioButton()
        Me.radio_club = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnTeste = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalvar
        '
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.Location = New System.Drawing.Point(7, 462)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(323, 32)
        Me.btnSalvar.TabIndex = 13
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(3, 122)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(314, 19)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Token DorleRel:"
        '
        'txtToken
        '
        Me.txtToken.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToken.Location = New System.Drawing.Point(3, 144)
        Me.txtToken.Name = "txtToken"
        Me.txtToken.Size = New System.Drawing.Size(314, 26)
        Me.txtToken.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "1º Impressora :"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(320, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Vias de impressão:"
        '
        'txtVias
        '
        Me.txtVias.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVias.Location = New System.Drawing.Point(206, 68)
        Me.txtVias.Name = "txtVias"
        Me.txtVias.Size = New System.Drawing.Size(82, 22)
        Me.txtVias.TabIndex = 16
        Me.txtVias.Text = "1"
        Me.txtVias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboImpressoras
        '
        Me.ComboImpressoras.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboImpressoras.FormattingEnabled = True
        Me.ComboImpressoras.Location = New System.Drawing.Point(7, 31)
        Me.ComboImpressoras.Name = "ComboImpressoras"
        Me.ComboImpressoras.Size = New System.Drawing.Size(323, 27)
        Me.ComboImpressoras.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(320, 19)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Tamanho Fonte:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(320, 19)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Tamanho Bobina:"
        '
        'txtTamanhoFonte
        '
        Me.txtTamanhoFonte.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTamanhoFonte.Location = New System.Drawing.Point(206, 42)
        Me.txtTamanhoFonte.Name = "txtTamanhoFonte"
        Me.txtTamanhoFonte.Size = New System.Drawing.Size(82, 22)
        Me.txtTamanhoFonte.TabIndex = 21
        Me.txtTamanhoFonte.Text = "10"
        Me.txtTamanhoFonte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bobina80
        '
        Me.bobina80.AutoSize = True
        Me.bobina80.BackColor = System.Drawing.Color.Gainsboro
        Me.bobina80.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bobina80.Location = New System.Drawing.Point(138, 16)
        Me.bobina80.Name = "bobina80"
        Me.bobina80.Size = New System.Drawing.Size(63, 18)
        Me.bobina80.TabIndex = 22
        Me.bobina80.TabStop = True
        Me.bobina80.Text = "80mm"
        Me.bobina80.UseVisualStyleBackColor = False
        '
        'bobina57
        '
        Me.bobina57.AutoSize = True
        Me.bobina57.BackColor = System.Drawing.Color.Gainsboro
        Me.bobina57.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bobina57.Location = New System.Drawing.Point(216, 16)
        Me.bobina57.Name = "bobina57"
        Me.bobina57.Size = New System.Drawing.Size(63, 18)
        Me.bobina57.TabIndex = 23
        Me.bobina57.TabStop = True
        Me.bobina57.Text = "57mm"
        Me.bobina57.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 173)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(314, 19)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Url API Pedido:"
        '
        'txtURL_Pedido
        '
        Me.txtURL_Pedido.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL_Pedido.Location = New System.Drawing.Point(6, 195)
        Me.txtURL_Pedido.Name = "txtURL_Pedido"
        Me.txtURL_Pedido.Size = New System.Drawing.Size(311, 26)
        Me.txtURL_Pedido.TabIndex = 26
        '
        'ComboImpressoras2
        '
        Me.ComboImpressoras2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboImpressoras2.FormattingEnabled = True
        Me.ComboImpressoras2.Location = New System.Drawing.Point(7, 83)
        Me.ComboImpressoras2.Name = "ComboImpressoras2"
        Me.ComboImpressoras2.Size = New System.Drawing.Size(323, 27)
        Me.ComboImpressoras2.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(323, 19)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "2º Impressora : "
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(186, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 18)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "(Em branco sem impressora)"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 19)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "ID Restaurante"
        '
        'txtIDApp
        '
        Me.txtIDApp.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDApp.Location = New System.Drawing.Point(6, 41)
        Me.txtIDApp.Name = "txtIDApp"
        Me.txtIDApp.Size = New System.Drawing.Size(118, 26)
        Me.txtIDApp.TabIndex = 31
        '
        'chkPedidosPendentes
        '
        Me.chkPedidosPendentes.AutoSize = True
        Me.chkPedidosPendentes.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.chkPedidosPendentes.Location = New System.Drawing.Point(6, 73)
        Me.chkPedidosPendentes.Name = "chkPedidosPendentes"
        Me.chkPedidosPendentes.Size = New System.Drawing.Size(248, 22)
        Me.chkPedidosPendentes.TabIndex = 33
        Me.chkPedidosPendentes.Text = "Imprimir pedidos não confirmados"
        Me.chkPedidosPendentes.UseVisualStyleBackColor = True
        '
        'chkTipoImpressao
        '
        Me.chkTipoImpressao.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.chkTipoImpressao.Location = New System.Drawing.Point(6, 97)
        Me.chkTipoImpressao.Name = "chkTipoImpressao"
        Me.chkTipoImpressao.Size = New System.Drawing.Size(295, 22)
        Me.chkTipoImpressao.TabIndex = 34
        Me.chkTipoImpressao.Text = "Impressão simplificada"
        Me.chkTipoImpressao.UseVisualStyleBackColor = True
        '
        'radio_soltanex
        '
        Me.radio_soltanex.AutoSize = True
        Me.radio_soltanex.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_soltanex.Location = New System.Drawing.Point(206, 11)
        Me.radio_soltanex.Name = "radio_soltanex"
        Me.radio_soltanex.Size = New System.Drawing.Size(74, 23)
        Me.radio_soltanex.TabIndex = 36
        Me.radio_soltanex.TabStop = True
        Me.radio_soltanex.Text = "soltanex"
        Me.radio_soltanex.UseVisualStyleBackColor = True
        '
        'radio_club
        '
        Me.radio_club.AutoSize = True
        Me.radio_club.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_club.Location = New System.Drawing.Point(135, 11)
        Me.radio_club.Name = "radio_club"
        Me.radio_club.Size = New System.Drawing.Size(60, 23)
        Me.radio_club.TabIndex = 35
        Me.radio_club.TabStop = True
        Me.radio_club.Text = "club"
        Me.radio_club.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnTeste)
        Me.GroupBox1.Controls.Add(Me.radio_soltanex)
        Me.GroupBox1.Controls.Add(Me.txtIDApp)
        Me.GroupBox1.Controls.Add(Me.radio_club)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtURL_Pedido)
        Me.GroupBox1.Controls.Add(Me.chkTipoImpressao)
        Me.GroupBox1.Controls.Add(Me.chkPedidosPendentes)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.txtToken)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 222)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(323, 234)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Aplicativo"
        '
        'btnTeste
        '
        Me.btnTeste.Location = New System.Drawing.Point(242, 96)
        Me.btnTeste.Name = "btnTeste"
        Me.btnTeste.Size = New System.Drawing.Size(75, 23)
        Me.btnTeste.TabIndex = 37
        Me.btnTeste.Text = "Testar"
        Me.btnTeste.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtVias)
        Me.GroupBox2.Controls.Add(Me.txtTamanhoFonte)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.bobina80)
        Me.GroupBox2.Controls.Add(Me.bobina57)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(323, 100)
        Me.GroupBox2.TabIndex = 38
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Impressora"
        '
        'Form_config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(345, 503)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboImpressoras2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboImpressoras)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSalvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSalvar As Button
    Friend WithEvents Label31 As Label
    Friend WithEvents txtToken As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtVias As TextBox
    Friend WithEvents ComboImpressoras As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtTamanhoFonte As TextBox
    Friend WithEvents bobina80 As RadioButton
    Friend WithEvents bobina57 As RadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents txtURL_Pedido As TextBox
    Friend WithEvents ComboImpressoras2 As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtIDApp As TextBox
    Friend WithEvents chkPedidosPendentes As CheckBox
    Friend WithEvents chkTipoImpressao As CheckBox
    Friend WithEvents radio_soltanex As RadioButton
    Friend WithEvents radio_club As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnTeste As Button
End Class
