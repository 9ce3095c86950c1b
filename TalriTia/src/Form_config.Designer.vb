<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_config
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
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
        Me.SuspendLayout()
        '
        'btnSalvar
        '
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.Location = New System.Drawing.Point(12, 347)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(295, 45)
        Me.btnSalvar.TabIndex = 13
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(12, 9)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(295, 19)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Token :"
        '
        'txtToken
        '
        Me.txtToken.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToken.Location = New System.Drawing.Point(12, 31)
        Me.txtToken.Name = "txtToken"
        Me.txtToken.Size = New System.Drawing.Size(295, 26)
        Me.txtToken.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(295, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Impressora :"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(295, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Vias de impressão:"
        '
        'txtVias
        '
        Me.txtVias.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVias.Location = New System.Drawing.Point(12, 168)
        Me.txtVias.Name = "txtVias"
        Me.txtVias.Size = New System.Drawing.Size(295, 26)
        Me.txtVias.TabIndex = 16
        Me.txtVias.Text = "1"
        Me.txtVias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboImpressoras
        '
        Me.ComboImpressoras.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboImpressoras.FormattingEnabled = True
        Me.ComboImpressoras.Location = New System.Drawing.Point(12, 98)
        Me.ComboImpressoras.Name = "ComboImpressoras"
        Me.ComboImpressoras.Size = New System.Drawing.Size(295, 27)
        Me.ComboImpressoras.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 213)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(295, 19)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Tamanho Fonte:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 276)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(295, 19)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Tamanho Bobina:"
        '
        'txtTamanhoFonte
        '
        Me.txtTamanhoFonte.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTamanhoFonte.Location = New System.Drawing.Point(12, 235)
        Me.txtTamanhoFonte.Name = "txtTamanhoFonte"
        Me.txtTamanhoFonte.Size = New System.Drawing.Size(295, 26)
        Me.txtTamanhoFonte.TabIndex = 21
        Me.txtTamanhoFonte.Text = "10"
        Me.txtTamanhoFonte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bobina80
        '
        Me.bobina80.AutoSize = True
        Me.bobina80.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bobina80.Location = New System.Drawing.Point(29, 310)
        Me.bobina80.Name = "bobina80"
        Me.bobina80.Size = New System.Drawing.Size(72, 22)
        Me.bobina80.TabIndex = 22
        Me.bobina80.TabStop = True
        Me.bobina80.Text = "80mm"
        Me.bobina80.UseVisualStyleBackColor = True
        '
        'bobina57
        '
        Me.bobina57.AutoSize = True
        Me.bobina57.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bobina57.Location = New System.Drawing.Point(175, 310)
        Me.bobina57.Name = "bobina57"
        Me.bobina57.Size = New System.Drawing.Size(72, 22)
        Me.bobina57.TabIndex = 23
        Me.bobina57.TabStop = True
        Me.bobina57.Text = "57mm"
        Me.bobina57.UseVisualStyleBackColor = True
        '
        'Form_config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 404)
        Me.Controls.Add(Me.bobina57)
        Me.Controls.Add(Me.bobina80)
        Me.Controls.Add(Me.txtTamanhoFonte)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboImpressoras)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtVias)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtToken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        Me.ResumeLayout(False)
        Me.PerformLayout()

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
End Class
