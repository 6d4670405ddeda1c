Partial Class InutilizacionDeComprobantes
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.btn_enviar = New System.Windows.Forms.Button()
        Me.btn_limpiar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NroComprobanteDesde = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbTipoComprobante = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_NroComprobanteHasta = New System.Windows.Forms.TextBox()
        Me.txt_timbrado = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btn_enviar
        '
        Me.btn_enviar.BackColor = System.Drawing.Color.Silver
        Me.btn_enviar.FlatAppearance.BorderSize = 0
        Me.btn_enviar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_enviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_enviar.Location = New System.Drawing.Point(312, 47)
        Me.btn_enviar.Name = "btn_enviar"
        Me.btn_enviar.Size = New System.Drawing.Size(75, 23)
        Me.btn_enviar.TabIndex = 19
        Me.btn_enviar.Text = "Enviar"
        Me.btn_enviar.UseVisualStyleBackColor = False
        '
        'btn_limpiar
        '
        Me.btn_limpiar.BackColor = System.Drawing.Color.Silver
        Me.btn_limpiar.FlatAppearance.BorderSize = 0
        Me.btn_limpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_limpiar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_limpiar.Location = New System.Drawing.Point(312, 15)
        Me.btn_limpiar.Name = "btn_limpiar"
        Me.btn_limpiar.Size = New System.Drawing.Size(75, 23)
        Me.btn_limpiar.TabIndex = 18
        Me.btn_limpiar.Text = "Limpiar"
        Me.btn_limpiar.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(39, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Nº Comprobante Desde"
        '
        'txt_NroComprobanteDesde
        '
        Me.txt_NroComprobanteDesde.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_NroComprobanteDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_NroComprobanteDesde.Location = New System.Drawing.Point(47, 180)
        Me.txt_NroComprobanteDesde.Name = "txt_NroComprobanteDesde"
        Me.txt_NroComprobanteDesde.Size = New System.Drawing.Size(113, 20)
        Me.txt_NroComprobanteDesde.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Timbrado"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Tipo de comprobante"
        '
        'cbTipoComprobante
        '
        Me.cbTipoComprobante.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbTipoComprobante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoComprobante.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbTipoComprobante.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoComprobante.FormattingEnabled = True
        Me.cbTipoComprobante.Location = New System.Drawing.Point(39, 40)
        Me.cbTipoComprobante.Name = "cbTipoComprobante"
        Me.cbTipoComprobante.Size = New System.Drawing.Size(113, 22)
        Me.cbTipoComprobante.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(218, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 16)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Nº Comprobante Hasta"
        '
        'txt_NroComprobanteHasta
        '
        Me.txt_NroComprobanteHasta.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_NroComprobanteHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_NroComprobanteHasta.Location = New System.Drawing.Point(226, 180)
        Me.txt_NroComprobanteHasta.Name = "txt_NroComprobanteHasta"
        Me.txt_NroComprobanteHasta.Size = New System.Drawing.Size(113, 20)
        Me.txt_NroComprobanteHasta.TabIndex = 24
        '
        'txt_timbrado
        '
        Me.txt_timbrado.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_timbrado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_timbrado.Location = New System.Drawing.Point(47, 102)
        Me.txt_timbrado.Name = "txt_timbrado"
        Me.txt_timbrado.Size = New System.Drawing.Size(113, 20)
        Me.txt_timbrado.TabIndex = 26
        '
        'InutilizacionDeComprobantes
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(409, 261)
        Me.Controls.Add(Me.txt_timbrado)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_NroComprobanteHasta)
        Me.Controls.Add(Me.cbTipoComprobante)
        Me.Controls.Add(Me.btn_enviar)
        Me.Controls.Add(Me.btn_limpiar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_NroComprobanteDesde)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "InutilizacionDeComprobantes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_enviar As System.Windows.Forms.Button
    Friend WithEvents btn_limpiar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NroComprobanteDesde As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_NroComprobanteHasta As System.Windows.Forms.TextBox
    Friend WithEvents txt_timbrado As System.Windows.Forms.TextBox
    Friend WithEvents cbTipoComprobante As System.Windows.Forms.ComboBox
End Class
